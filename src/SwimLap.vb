''' <summary>
''' Holds split times at 25 m marks from 25 to 1500, parsed from three fixed-width strings and
''' looked up by distance. Splits stay as their raw 8-character text; the difference properties
''' convert two of them to hundredths through toCent, subtract, and either format the result back
''' through toLap or return it as seconds.
''' </summary>
Public Class SwimLap
    '
    '   ラップタイムクラス 
    '      コンストラクタで、３つの文字列を渡す。
    '      引数で、100m50.7 のラップタイムを渡すとラップタイムを 
    '      文字列で返してくれる。MMDDSC型式で返す
    '         MM:分、DD:秒、S:秒の10分の１、C;秒の100分の１
    Private _Lap As Hashtable

    ''' <summary>
    ''' Each string holds 20 fields of 8 characters, each followed by one separator, so field i
    ''' starts at 9*i+1; Lap1 covers 25–500 m, Lap2 525–1000 m and Lap3 1025–1500 m.
    ''' </summary>
    Public Sub New(ByVal Lap1 As String, ByVal Lap2 As String, ByVal Lap3 As String)
        _Lap = New Hashtable()

        Dim i As Integer
        Dim kyori As String
        '   ラップタイムをHash Tableに記録
        For i = 0 To 19
            ' Keys are distances as strings, e.g. i = 3 gives "100", so lookups must convert the
            ' same way.
            kyori = CStr((i + 1) * 25)
            _Lap.Item(kyori) = Mid(Lap1, (9 * i) + 1, 8)
        Next
        For i = 0 To 19
            kyori = CStr((i + 21) * 25)
            _Lap.Item(kyori) = Mid(Lap2, (9 * i) + 1, 8)
        Next
        For i = 0 To 19
            kyori = CStr((i + 41) * 25)
            _Lap.Item(kyori) = Mid(Lap3, (9 * i) + 1, 8)
        Next


    End Sub
    Default ReadOnly Property LapTime(ByVal Kyori As Integer) As String
        Get
            Return CStr(_Lap.Item(CStr(Kyori)))
        End Get
    End Property
    ReadOnly Property Lapdiff(ByVal K1 As Integer, ByVal K2 As Integer) As String
        Get
            Dim LapTime1 As String = ""
            Dim L1 As String
            Dim L2 As String
            Dim work As Integer

            ' 順序の入れ替え
            If K1 < K2 Then
                ' Swapping makes K1 the later mark, so argument order does not matter.
                work = K1
                K1 = K2
                K2 = work
            End If
            L1 = _Lap.Item(CStr(K1))
            L2 = _Lap.Item(CStr(K2))
            If L1 = "        " Or L2 = "        " Then
                Return "******"
            End If
            ' Example: K1 = 100 at " 1:05.32" and K2 = 50 at "   31.10" give 6532 - 3110 = 3422
            ' hundredths, formatted as "   34.22".
            LapTime1 = toLap(toCent(L1) - toCent(L2))
            If LapTime1 = "      00" Then
                Return ""
            End If

            Return LapTime1
        End Get
    End Property

    ReadOnly Property LapDiffCent(ByVal K1 As Integer, ByVal k2 As Integer) As Double

        Get
            Dim LapTime1 As String = ""
            Dim L1 As String
            Dim L2 As String
            L1 = _Lap.Item(CStr(K1))
            L2 = _Lap.Item(CStr(k2))
            ' A blank field, or the empty one past the end of a short lap string, has no time.
            ' Mark 0 has no entry (Nothing) and stays the start at zero, as in Lapdiff.
            If L1 = "        " Or L2 = "        " Or "".Equals(L1) Or "".Equals(L2) Then
                Return 0.0
            End If
            ' The difference goes through text and is divided by 100, e.g. 3422 becomes 34.22; the
            ' marks are not swapped here, so an earlier K1 gives a negative value.
            LapTime1 = CStr(toCent(L1) - toCent(L2))
            If LapTime1 = "      00" Then
                Return ""
            End If

            Return CDbl(LapTime1) / 100.0
        End Get
    End Property
    ''' <summary>
    ''' Reads fixed positions: characters 1–2 as minutes, 4–5 as seconds and the last two as
    ''' hundredths, e.g. "01:05.32" gives 1*6000 + 5*100 + 32 = 6532.
    ''' </summary>
    Private Function toCent(ByVal lap As String) As Long
        '
        ' MM:DD.S を百分割秒に変換する。 
        '
        Dim s1 As String
        Dim s2 As String
        Dim s3 As String

        s1 = Microsoft.VisualBasic.Left(lap, 2)
        s2 = Mid(lap, 4, 2)
        s3 = Right(lap, 2)
        ' Blank or empty parts count as zero, so an under-a-minute time or an absent entry still
        ' converts.
        If s1 = "  " Or s1 = "" Then
            s1 = "0"
        End If
        If s2 = "  " Or s2 = "" Then
            s2 = "0"
        End If
        If s3 = "  " Or s3 = "" Then
            s3 = "0"
        End If

        Dim i1 As Integer = CInt(s1)
        Dim i2 As Integer = CInt(s2)
        Dim i3 As Integer = CInt(s3)

        toCent = i1 * 60 * 100 + i2 * 100 + i3

    End Function

    Private Function toLap(ByVal cent As Long) As String
        '
        ' 百分割秒をMM:DD.Sの型式に変更する
        '
        Dim ls As String
        Dim min As Integer
        Dim sec As Integer
        Dim c As Integer
        Dim w As String = ""
        Dim ss As String

        toLap = ""
        min = cent \ 6000
        sec = (cent Mod 6000) \ 100
        c = (cent Mod 6000) Mod 100
        If cent = 0 Then
            toLap = "        "
            Exit Function
        End If
        ' Under a minute the minute part is three spaces and a one-digit second is padded with a
        ' space, e.g. 532 becomes "    5.32"; otherwise 6532 becomes " 1:05.32".
        If min = 0 Then
            toLap = "   "
        Else
            w = Trim(Str(min))
            If min < 10 Then
                toLap = " "
            End If
            toLap = toLap & w & ":"
        End If
        If sec = 0 Then
            If min = 0 Then
                toLap = toLap & " 0."
            Else
                toLap = toLap & "00."
            End If
        Else
            ss = Trim(Str(sec))
            If sec < 10 Then
                If toLap = "   " Then
                    toLap = toLap & " "
                Else
                    toLap = toLap & "0"
                End If

            End If
            toLap = toLap & ss & "."
        End If

        If c = 0 Then
            toLap = toLap & "00"
        Else
            ls = Trim(Str(c))
            If c < 10 Then
                toLap = toLap & "0"
            End If
            toLap = toLap & ls
        End If
        ' A negative total, where the later mark has the smaller time, replaces the built text
        ' with asterisks.
        If cent < 0 Then
            toLap = "******"
        End If
    End Function

End Class

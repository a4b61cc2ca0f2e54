' Builds the main window of a tool that fills a spreadsheet template with swimming-meet results
' for certificates or record sheets. The meet data comes from an Access database read over the Jet
' OLE DB provider. On load the form fills the placeholder table, starts Excel, reads the meet
' settings and class names, and loads the race program into the race combo box. Module-level
' fields carry meet facts between these steps: the title, reference date, lane counts and class
' names. The affiliation-extension flag is set by checking for a 正式所属名 column and can be turned on
' by adding that column to the database.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hold the 大会名１ and 大会名２ values from the settings table, trimmed of surrounding spaces.
    ''' </summary>
    Private strTitle1 As String
    Private strTitle2 As String
    ''' <summary>
    ''' Mirrors the クラス分け setting and decides whether the クラス table is read at all.
    ''' </summary>
    Private blnExistClass As Boolean
    ''' <summary>
    ''' Holds the class numbers read from the database, with 0 first for "no class", so its count is
    ''' the number of classes plus one.
    ''' </summary>
    Private aryClass As ArrayList
    ''' <summary>
    ''' Indexed directly by class number. After the ReDim in the constructor only numbers 0 to 255
    ''' fit, and entry 0 is always the empty string.
    ''' </summary>
    Public ClassName() As String
    ''' <summary>
    ''' Indexed by the program's 性別 code, so only codes 0 to 3 map to a label.
    ''' </summary>
    Public strSex() As String

    Private intNoOfFinal As Integer
    Private intNoOfYosen As Integer
    Private intNoOfTime As Integer
    ''' <summary>
    ''' Set to the largest of the three lane counts, so it covers heats, timed finals and finals
    ''' alike.
    ''' </summary>
    Private intNoOfRace As Integer
    ''' <summary>
    ''' Created once in MainForm_Load; its version decides whether PDF output can be chosen.
    ''' </summary>
    Private ExApp As Excel.Application
    ''' <summary>
    ''' Holds stcRC values in the order SetConst adds them, and btnHowTo_Click lists them in that
    ''' same order.
    ''' </summary>
    Public stcKey As ArrayList
    ''' <summary>
    ''' True when the settings table has more than 55 columns.
    ''' </summary>
    Public blnResultV5_3 As Boolean

    ''' <summary>
    ''' Keeps lblKF's designer background color before Load paints the label red.
    ''' </summary>
    Private KFBackColor As System.Drawing.Color

    ''' <summary>
    ''' Taken from 始期間 in cmbSelectUpdate, so it changes whenever the program list is reloaded.
    ''' </summary>
    Private dateKijyun As Date '大会初日
    ''' <summary>
    ''' True only when the 所属 table has a 正式所属名 column; it also drives the wording of btnKakucho.
    ''' </summary>
    Private blnSyozokuKakucho As Boolean

    Friend WithEvents lbl大会名 As System.Windows.Forms.Label
    Friend WithEvents lblPlace As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblKF As System.Windows.Forms.Label
    Friend WithEvents cmbSelectRace As System.Windows.Forms.ComboBox
    Friend WithEvents lblSaveFolder As System.Windows.Forms.Label
    Friend WithEvents rdExPdf As System.Windows.Forms.RadioButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cbxFinal As System.Windows.Forms.CheckBox
    Friend WithEvents cbxJuni As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Describes one template placeholder: Key is the exact text to find, Exp is the help text,
    ''' Kojin and Relay say whether it applies to individual and relay events, and row/col can hold
    ''' a cell position.
    ''' </summary>
    Public Structure stcRC
        Dim Key As String
        Dim Exp As String
        Dim Kojin As Boolean
        Dim Relay As Boolean
        Dim row As Integer
        Dim col As Integer
    End Structure

    ''' <summary>
    ''' Carries one program row as decoded by cmbSelectUpdate: raw codes (ClassN, SexN) sit beside
    ''' their display text (ClassJ, SexJ), and three flags are derived from the 予決 text.
    ''' </summary>
    Public Structure stcProgram
        Dim Uid As Integer
        Dim Pnum As Integer
        Dim Kumisuu As Integer
        Dim blnRelay As Boolean
        Dim Syumoku As String
        Dim Kyori As String
        Dim ClassN As Integer
        Dim ClassJ As String
        Dim SexN As Integer
        Dim SexJ As String
        Dim Yoketu As String
        Dim blnYosen As Boolean
        Dim blnTime As Boolean
        Dim blnKessyou As Boolean
        Dim Time As String
        Dim RDate As Date
    End Structure

    ' cmbSelectRace の項目。DisplayMember は DisplayString を読む。
    Public Class ProCmb
        Public Property DisplayString As String
        Public Property Stc As stcProgram
    End Class

    ''' <summary>
    ''' Allocates the collections before any event handler runs, because SetConst and
    ''' cmbSelectUpdate append to them without checking for Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        stcKey = New ArrayList
        aryClass = New ArrayList
        stcKojin = New ArrayList
        stcRelay = New ArrayList
        ' クラス番号をそのまま添字にする
        ReDim ClassName(255)
        ' 性別コード 1:男子 2:女子 3:混合
        strSex = New String() {"", "男子", "女子", "混合"}
        ' ひな型の作業用コピー(SaveAs は FileFormat xlExcel8 の .xls)
        tempFileName = System.IO.Path.Combine(System.IO.Path.GetTempPath, "競技結果差込印刷_ひな型.xls")
    End Sub

    ' kijyun の日に満何歳か
    Public Function GetAge(ByVal birth As Date, ByVal kijyun As Date) As Integer
        ' Subtracts the birth year, then takes one off if the birthday has not yet come in the
        ' reference year.
        Dim age As Integer = kijyun.Year - birth.Year
        ' For example, a year difference of 14 with the same month and a reference day of 19
        ' against a birth day of 20 gives 13; on the birthday itself the day test is false, so 14
        ' stays.
        If kijyun.Month < birth.Month OrElse (kijyun.Month = birth.Month AndAlso kijyun.Day < birth.Day) Then
            age -= 1
        End If
        Return age
    End Function

    ''' <summary>
    ''' Switches btnKakucho between offering to edit formal affiliation names and offering to add
    ''' that column, based on blnSyozokuKakucho.
    ''' </summary>
    Private Sub KakuchouBtnTextChange()
        If blnSyozokuKakucho Then
            btnKakucho.Text = "正式所属名を" & vbCrLf & "編集する"
        Else
            btnKakucho.Text = "所属名表示を" & vbCrLf & "拡張する"
        End If
    End Sub

    ''' <summary>
    ''' Appends every placeholder to stcKey. It has no guard and MainForm_Load calls it once; a
    ''' second call would list every key twice.
    ''' </summary>
    Private Sub SetConst()

        Dim stc As stcRC

        ' stc is a structure, so each Add boxes a copy, and reusing the one variable for every
        ' entry does not change entries already added.
        stc.Key = "【大会名】"
        stc.Exp = "大会名"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【順位】"
        stc.Exp = "順位(　例　第１位、第２位、・・・)"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【順位優勝】"
        stc.Exp = "順位(　例　優　勝、第２位、・・・)"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【順位数字】"
        stc.Exp = "順位(　例　１，２，・・・)"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【種目】"
        stc.Exp = "自由形、平泳ぎ、背泳ぎ、・・・"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【距離】"
        stc.Exp = "50m，100m，200m、・・・"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【予決】"
        stc.Exp = "予選、タイム決勝、決勝、・・・"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【クラス】"
        stc.Exp = "クラスの名称"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【性別】"
        stc.Exp = "男子　or　女子"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【競技タイトル】"
        stc.Exp = "クラス名＋性別＋距離＋種目名"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)


        ' From here the Kojin/Relay flags differ: 氏名 through 年齢 apply to individual events only,
        ' and チーム名 applies to relays only.
        stc.Key = "【氏名】"
        stc.Exp = "競技者の氏名(個人競技のみ)"
        stc.Kojin = True
        stc.Relay = False
        stcKey.Add(stc)

        stc.Key = "【新日水連コード】"
        stc.Exp = "新日水連コード(個人競技のみ－所有している場合のみ)"
        stc.Kojin = True
        stc.Relay = False
        stcKey.Add(stc)


        stc.Key = "【学校】"
        stc.Exp = "登録されている学種(個人競技のみ　小学、中学、高校、大学など)"
        stc.Kojin = True
        stc.Relay = False
        stcKey.Add(stc)

        stc.Key = "【学】"
        stc.Exp = "登録されている学種「１文字」(個人競技のみ　小、中、高、大など)"
        stc.Kojin = True
        stc.Relay = False
        stcKey.Add(stc)


        stc.Key = "【学年】"
        stc.Exp = "登録されている学年(個人競技のみ　0は空白)"
        stc.Kojin = True
        stc.Relay = False
        stcKey.Add(stc)

        stc.Key = "【年齢】"
        stc.Exp = "年齢　大会初日を基準日とする(個人競技のみ)"
        stc.Kojin = True
        stc.Relay = False
        stcKey.Add(stc)


        stc.Key = "【チーム名】"
        stc.Exp = "リレーチームの名称(リレー競技のみ)"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)


        stc.Key = "【所属】"
        stc.Exp = "所属名称"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【正式所属名】"
        stc.Exp = "《独自拡張》正式な所属名称－編集画面での編集が必要です。"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【タイム】"
        stc.Exp = "ゴールタイム"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【中間記録】"
        stc.Exp = "リレーの第一泳者の記録または1500mにおける800mの記録"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【新記録】"
        stc.Exp = "新記録　ただし、もっとも上位のもの１つのみ"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【新記録第一泳者】"
        stc.Exp = "第一泳者の新記録　ただし、もっとも上位のもの１つのみ"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        '2023.12.28追加
        stc.Key = "【（新記録）】"
        stc.Exp = "新記録　ただし、もっとも上位のもの１つのみ　（）で囲みます"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        '2023.12.28追加
        stc.Key = "【（新記録第一泳者）】"
        stc.Exp = "第一泳者の新記録　ただし、もっとも上位のもの１つのみ　（）で囲みます"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        'Relay
        stc.Key = "【第一泳者】"
        stc.Exp = "第一泳者の氏名(リレー競技のみ)"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        ' Each relay leg is registered three times, with kanji, half-width and full-width digits,
        ' so a template may use any of the three spellings.
        stc.Key = "【第1泳者】"
        stc.Exp = "第一泳者の氏名(リレー競技のみ)"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【第１泳者】"
        stc.Exp = "第一泳者の氏名(リレー競技のみ)"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【第二泳者】"
        stc.Exp = "第二泳者の氏名(リレー競技のみ)"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【第2泳者】"
        stc.Exp = "第二泳者の氏名(リレー競技のみ)"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【第２泳者】"
        stc.Exp = "第二泳者の氏名(リレー競技のみ)"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【第三泳者】"
        stc.Exp = "第三泳者の氏名(リレー競技のみ)"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【第3泳者】"
        stc.Exp = "第三泳者の氏名(リレー競技のみ)"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【第３泳者】"
        stc.Exp = "第三泳者の氏名(リレー競技のみ)"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【第四泳者】"
        stc.Exp = "第四泳者の氏名(リレー競技のみ)"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【第4泳者】"
        stc.Exp = "第四泳者の氏名(リレー競技のみ)"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【第４泳者】"
        stc.Exp = "第四泳者の氏名(リレー競技のみ)"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【日付西暦】"
        stc.Exp = "レースの実施年月日(例　　２０ＸＸ年○○月□□日)"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【日付和暦】"
        stc.Exp = "レースの実施年月日(例　　令和△△年○○月□□日)"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【西暦年４桁】"
        stc.Exp = "レースの実施年(例　　２０１１、２０１２・・・)"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【西暦年２桁】"
        stc.Exp = "レースの実施年(例　　１１、１２、１３・・・)"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【和暦年】"
        stc.Exp = "レースの実施年(例　　２３、２４、２５・・・)"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【月】"
        stc.Exp = "レースの実施月(例　　１，２，３，４，５，６，７，８，９，１０，１１，１２)"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【日】"
        stc.Exp = "レースの実施日(例　　１，２，３・・・２９，３０，３１)"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【会場】"
        stc.Exp = "競技が実施された会場の名称"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【リアクション】"
        stc.Exp = "リアクションタイム"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【引継１】"
        stc.Exp = "リレー第一泳者から第二泳者までの引継ぎ時間"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【引継２】"
        stc.Exp = "リレー第二泳者から第三泳者までの引継ぎ時間"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【引継３】"
        stc.Exp = "リレー第三泳者から第四泳者までの引継ぎ時間"
        stc.Kojin = False
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【資格級】"
        stc.Exp = "資格級***リザルトV5.3以降のみ対応***"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        ' The four lap groups and the four split groups each cover one slice of a 1500 m race in
        ' 50 m steps, and the help text gives the column width each needs.
        stc.Key = "【ラップ1/4】"
        stc.Exp = "50mから400mまでの50m毎のラップタイム　///表示幅注意 半角72桁///"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【ラップ2/4】"
        stc.Exp = "450mから800mまでの50m毎のラップタイム　///表示幅注意 半角72桁///"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【ラップ3/4】"
        stc.Exp = "850mから1200mまでの50m毎のラップタイム　///表示幅注意 半角72桁///"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【ラップ4/4】"
        stc.Exp = "1250mから1500mまでの50m毎のラップタイム　///表示幅注意 半角56桁///"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【スプリット1/4】"
        stc.Exp = "50mから400mまでの50m毎のスプリットタイム　///表示幅注意 半角72桁///"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【スプリット2/4】"
        stc.Exp = "450mから800mまでの50m毎のスプリットタイム　///表示幅注意 半角72桁///"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【スプリット3/4】"
        stc.Exp = "850mから1200mまでの50m毎のスプリットタイム　///表示幅注意 半角72桁///"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

        stc.Key = "【スプリット4/4】"
        stc.Exp = "1250mから1500mまでの50m毎のスプリットタイム　///表示幅注意 半角56桁///"
        stc.Kojin = True
        stc.Relay = True
        stcKey.Add(stc)

    End Sub

    ''' <summary>
    ''' The order matters: placeholders are built first, then Excel is started, then the database is
    ''' read, and the Excel version check must come before the race list can be used for PDF output.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "競技結果（賞状 or 記録証）差込印刷  Version" & My.Application.Info.Version.ToString & "　　　by caltedor"

        Call SetConst()

        ' The original color is kept before the label is turned white on red and the blink timer
        ' is started.
        KFBackColor = Me.lblKF.BackColor
        Me.lblKF.ForeColor = Color.White
        Me.lblKF.BackColor = Color.Red
        Timer1.Enabled = True

        ExApp = New Excel.Application

        ' PDF output is enabled only when Excel's major version is 12 or higher.
        If CInt(ExApp.Version) >= 12 Then
            rdExPdf.Enabled = True
        Else
            rdExPdf.Enabled = False
        End If
        '元データから読み込み
        Call cmbSelectUpdate()
    End Sub

    ''' <summary>
    ''' Reads the meet settings, the classes and the program from the database file set in
    ''' My.Settings, and rebuilds the race combo box. It is called at load and again whenever
    ''' cbxFinal is clicked.
    ''' </summary>
    Private Sub cmbSelectUpdate()

        Dim cn As New OleDb.OleDbConnection
        Dim cm As OleDb.OleDbCommand
        cn.ConnectionString =
            "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Settings.ResultDataFileName &
            ";Persist Security Info=False"
        cn.Open()
        cm = cn.CreateCommand
        '大会情報データの読み込み
        cm.CommandText = "SELECT 大会設定.* FROM 大会設定"
        Dim dr1 As OleDb.OleDbDataReader
        dr1 = cm.ExecuteReader

        ' Only the first row of 大会設定 is used; the meet is described by that single row.
        dr1.Read()


        ' The column count of the settings table is the only test used to decide blnResultV5_3.
        If dr1.FieldCount > 55 Then
            blnResultV5_3 = True
        Else
            blnResultV5_3 = False
        End If


        Me.lbl大会名.Text = "「" & dr1("大会名１") & "」の賞状を作成します"
        ' Output defaults to a folder named after 大会名１ under My Documents, with a trailing
        ' separator.
        Me.lblSaveFolder.Text = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & dr1("大会名１") & "\"

        strTitle1 = dr1("大会名１").ToString.Trim
        strTitle2 = dr1("大会名２").ToString.Trim
        Me.lblPlace.Text = dr1("開催地")

        dateKijyun = dr1("始期間")
        ' A one-day meet shows a single long date; otherwise the end date is added in month-day
        ' form after a tilde.
        If dr1("始期間") = dr1("終期間") Then
            Me.lblDate.Text = CType(dr1("始期間"), Date).ToString("D")
        Else
            Me.lblDate.Text = CType(dr1("始期間"), Date).ToString("D") & "～" & CType(dr1("終期間"), Date).ToString("M")
        End If

        blnExistClass = CType(dr1("クラス分け"), Boolean)

        intNoOfYosen = dr1("使用水路予選")
        intNoOfFinal = dr1("使用水路決勝")
        intNoOfTime = dr1("使用水路タイム決勝")
        ' For example, lane counts of 8 for heats, 10 for finals and 9 for timed finals give 10.
        intNoOfRace = Math.Max(intNoOfFinal, Math.Max(intNoOfTime, intNoOfYosen))
        dr1.Close()

        'クラスデータの読み込み
        Call aryClass.Clear()
        ' Index 0 is filled with class 0 and an empty name, so races with no class show no class
        ' text.
        Call aryClass.Add(0)
        ClassName(0) = ""
        If blnExistClass Then
            cm.CommandText = "SELECT * FROM クラス;"
            dr1 = cm.ExecuteReader
            While dr1.Read
                With dr1
                    Call aryClass.Add(.Item("番号"))
                    ' Each class number read is used as an array index, so a number above 255
                    ' would not fit in ClassName.
                    ClassName(CInt(.Item("番号"))) = CType(.Item("クラス名称"), String)
                End With
            End While
            dr1.Close()
            ' The rank-per-class checkbox is shown and ticked only for meets that use classes.
            cbxJuni.Visible = True
            cbxJuni.Checked = True
        Else
            cbxJuni.Visible = False
            cbxJuni.Checked = False
        End If

        ' With cbxFinal ticked, only rows whose 予決 ends in 決勝 are listed, which includes both
        ' finals and timed finals. The LEFT JOIN keeps races whose class number has no matching
        ' クラス row.
        If cbxFinal.Checked Then
            cm.CommandText = "SELECT [プログラム].UID, " &
           "[プログラム].競技番号, [プログラム].組, [プログラム].種目, " &
           "[プログラム].距離, [プログラム].性別 ," &
           " [プログラム].予決, [プログラム].日付, [クラス].[クラス名称], [プログラム].[クラス番号], " &
           "[プログラム].時間 " &
           "FROM プログラム " &
           "LEFT JOIN クラス " &
           "ON [プログラム].[クラス番号] = [クラス].番号 " &
           "WHERE((([プログラム].予決) Like '%決勝')) " &
           "ORDER BY [プログラム].競技番号;"
        Else
            cm.CommandText = "SELECT [プログラム].UID, " &
           "[プログラム].競技番号, [プログラム].組, [プログラム].種目, " &
           "[プログラム].距離, [プログラム].性別 ," &
           " [プログラム].予決, [プログラム].日付, [クラス].[クラス名称], [プログラム].[クラス番号], " &
           "[プログラム].時間 " &
           "FROM プログラム " &
           "LEFT JOIN クラス " &
           "ON [プログラム].[クラス番号] = [クラス].番号 " &
           "ORDER BY [プログラム].競技番号;"
        End If
        dr1 = cm.ExecuteReader
        With Me.cmbSelectRace
            .DisplayMember = "DisplayString"
            .ValueMember = "stc"
        End With
        Me.cmbSelectRace.Items.Clear()

        ' Each program row becomes one ProCmb, and rows are added in race-number order.
        While dr1.Read
            Dim strRace As String = ""
            Dim item As New ProCmb
            Dim stc As MainForm.stcProgram
            With dr1
                stc.Uid = .Item("UID")
                stc.Pnum = .Item("競技番号")
                stc.Kumisuu = .Item("組")

                ' Any event whose name contains リレー is a relay; a relay without メドレー in its name
                ' is then renamed to フリーリレー.
                stc.blnRelay = .Item("種目").ToString.Contains("リレー")

                If stc.blnRelay And Not .Item("種目").ToString.Contains("メドレー") Then
                    stc.Syumoku = "フリーリレー"
                Else
                    stc.Syumoku = .Item("種目")
                End If
                'リレーの場合、距離が「(^^Bo800m」とか「^^Bo400m」となっているので、
                '「(^^Bo800m」とかを実際の距離「4x200m」に変換する。

                If stc.blnRelay Then

                    ' Relay distances are stored as total distance with a leading space, so "
                    ' 400m" becomes "4x100m". Any other value is kept as stored.
                    Select Case .Item("距離")
                        Case " 100m"
                            stc.Kyori = "4x25m"
                        Case " 200m"
                            stc.Kyori = "4x50m"
                        Case " 400m"
                            stc.Kyori = "4x100m"
                        Case " 800m"
                            stc.Kyori = "4x200m"
                        Case Else
                            stc.Kyori = .Item("距離")
                    End Select
                Else
                    stc.Kyori = .Item("距離")
                End If

                stc.ClassN = .Item("クラス番号")
                ' The class name can be NULL after the LEFT JOIN, and in that case it becomes an
                ' empty string.
                stc.ClassJ = If(IsDBNull(.Item("クラス名称")), "", .Item("クラス名称"))
                stc.SexN = .Item("性別")
                stc.SexJ = strSex(stc.SexN)
                stc.Yoketu = .Item("予決")
                stc.blnYosen = .Item("予決").ToString.Contains("予選")
                stc.blnTime = .Item("予決").ToString.Contains("タイム決勝")
                ' blnKessyou is also true for タイム決勝, because that text contains 決勝, so a timed
                ' final sets both blnTime and blnKessyou.
                stc.blnKessyou = .Item("予決").ToString.Contains("決勝")
                stc.Time = If(IsDBNull(.Item("時間")), "", .Item("時間"))
                ' The date text is wrapped in # before it is converted to Date.
                stc.RDate = CType("#" & .Item("日付").ToString & "#", Date)
                ' For example, race 12, class 少年A, 男子, 50m 自由形 決勝 shows as "No.12 少年男子A 50m自由形
                ' 決勝".
                strRace = "No." & CStr(stc.Pnum) & " " & SyounenAB(stc.ClassJ, stc.SexJ) & " " & stc.Kyori & stc.Syumoku & " " & stc.Yoketu
            End With
            With item
                .DisplayString = strRace
                .Stc = stc
            End With
            cmbSelectRace.Items.Add(item)
        End While

        ' An empty list leaves no selection and only shows a message; otherwise the first race is
        ' selected.
        If cmbSelectRace.Items.Count = 0 Then
            MessageBox.Show("データファイルを確認してください。")
        Else
            cmbSelectRace.SelectedIndex = 0
        End If
        dr1.Close()
        dr1 = Nothing
        cn.Close()

        'Syozoku.Sが拡張版で存在するかをチェック
        cm.CommandText = "SELECT * FROM 所属;"
        Dim adp As OleDbDataAdapter
        Dim dt As DataTable
        adp = New OleDbDataAdapter(cm)
        dt = New DataTable
        ' The data adapter opens the connection itself because it was closed above, and only the
        ' column names of 所属 are used.
        adp.Fill(dt)
        blnSyozokuKakucho = False
        ' The flag is reset first, so it is true only if 正式所属名 appears among the columns on this
        ' read.
        For i As Integer = 0 To dt.Columns.Count - 1
            If dt.Columns(i).ColumnName = "正式所属名" Then
                blnSyozokuKakucho = True
            End If
        Next
        Call KakuchouBtnTextChange()
    End Sub

    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub
    Private Sub btnChangeMDB_Click(sender As Object, e As EventArgs) Handles btnChangeMDB.Click
        Dim frm As New frmSelectMDB
        frm.Show()
        Me.Close()

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' ひな型ファイルが指定されるまで点滅する
        lblKF.Visible = Not lblKF.Visible
    End Sub

    ''' <summary>
    ''' Lists every placeholder key with its explanation in a modal help dialog.
    ''' </summary>
    Private Sub btnHowTo_Click(sender As Object, e As EventArgs) Handles btnHowTo.Click
        Dim dlg As New dlgHowTo
        For Each stc As stcRC In stcKey
            dlg.tbxKey.AppendText(stc.Key & "　" & stc.Exp & vbCrLf)
        Next
        dlg.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' If the extension column is missing, it is added first; in every case the affiliation editor
    ''' then opens modally and dgv_Update runs after it closes.
    ''' </summary>
    Private Sub btnKakucho_Click(sender As Object, e As EventArgs) Handles btnKakucho.Click
        If blnSyozokuKakucho = False Then
            ' 所属に正式所属名(50文字まで)の列を追加する
            Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" &
                My.Settings.ResultDataFileName & ";Persist Security Info=False")
            ' Adds a text column of up to 50 characters to 所属. If the column already exists, the
            ' statement would fail, which is why it runs only when the flag is false.
            Dim cm As New OleDbCommand("ALTER TABLE 所属 ADD COLUMN 正式所属名 TEXT(50);", cn)
            cn.Open()
            cm.ExecuteNonQuery()
            cn.Close()
            blnSyozokuKakucho = True
            Call KakuchouBtnTextChange()
        End If
        Dim frm As New EditSyozoku
        frm.ShowDialog(Me)
        dgv_Update()
    End Sub

    Private Sub cbxFinal_Click(sender As Object, e As EventArgs) Handles cbxFinal.Click
        ' Click は利用者の操作でだけ起きるので、コードからの Checked の設定では読み直さない
        Call cmbSelectUpdate()
    End Sub
    ''' <summary>
    ''' Moves the A/B suffix of the youth classes after the sex label, so 少年B with 女子 gives 少年女子B;
    ''' any other class name is just joined with the sex label.
    ''' </summary>
    Public Function SyounenAB(ClassName As String, Sex As String)
        Dim rtn As String = ""

        If ClassName = "少年A" OrElse ClassName = "少年Ａ" OrElse ClassName = "少年B" OrElse ClassName = "少年Ｂ" Then
            ' Substring(2, 1) takes the third character, which is the A or B in both half-width
            ' and full-width spellings.
            rtn = "少年" & Sex & ClassName.Substring(2, 1)
        Else
            rtn = ClassName & Sex
        End If

        Return rtn
    End Function
End Class

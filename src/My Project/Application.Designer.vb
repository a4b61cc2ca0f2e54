Option Strict On
Option Explicit On

Namespace My

    'メモ: このファイルは自動生成されました。直接変更しないでください。変更するには、
    ' プロジェクト デザイナーを使用してください (プロジェクト プロパティに移動するか、ソリューション エクスプローラー内のマイ プロジェクト ノードを
    ' ダブルクリックします)。[アプリケーション] タブで変更を行ってください。
    '
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.競技結果差込印刷.frmSelectMDB
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateSplashScreen()
            Me.SplashScreen = Global.競技結果差込印刷.SplashScreen1
        End Sub
    End Class
End Namespace

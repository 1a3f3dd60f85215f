Option Strict On
Option Explicit On 

Imports System.Threading
Imports System.Globalization

Namespace My
Partial Class MyApplication
    ''' <summary>
    ''' Runs once when the application starts, so later code on this thread formats and parses
    ''' numbers and dates by ja-JP rules, including Integer.Parse in ConfTableParser.
    ''' </summary>
    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        ' スレッドの現在のカルチャを日本にする
        Dim ci As System.Globalization.CultureInfo
        ci = System.Globalization.CultureInfo.CreateSpecificCulture("ja-JP")
        System.Threading.Thread.CurrentThread.CurrentCulture = ci
        ' The UI culture is set as well, so resources are looked up for ja-JP.
        System.Threading.Thread.CurrentThread.CurrentUICulture = ci
    End Sub
End Class
End Namespace

Imports System.Globalization
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

''' <summary>The client as modMain.main joins it (before its window), and helpers to drive its screens.</summary>
Public Module ClientHost
    Private clientStarted As Boolean

    Public Sub StartClient()
        StartService()
        Dim c As New CultureInfo("en-US")
        c.DateTimeFormat.ShortDatePattern = "dd/MM/yyyy"
        CultureInfo.DefaultThreadCurrentCulture = c
        Threading.Thread.CurrentThread.CurrentCulture = c
        If clientStarted Then Return
        With Tickets.modMain.GD
            .Title = "تذاكر SMS"
            .DB = New Tickets.clsPublic.DB
            .Security = New Tickets.clsPublic.Security
            .Errors = New Tickets.clsPublic.Errors
            .SmsOperat = New Tickets.clsPublic.SMS
            .GL = New Tickets.clsPublic.General
            .ConMySQL = New MySqlConnection
        End With
        Tickets.modMain.refDBTckt()
        Tickets.modMain.readSettings()
        Tickets.modMain.openConMySql()
        clientStarted = True
    End Sub

    ' Shows a screen in a window, so that its Load runs.
    Public Function Host(Of T As Control)(ByVal screen As T) As T
        Dim f As New Form
        f.Controls.Add(screen)
        f.Show()
        Application.DoEvents()
        Return screen
    End Function

    ' Acts on the next modal window of type T (Form: any, such as a message box) once it shows.
    Public Function WhenShown(Of T As Form)(ByVal act As Action(Of T)) As Timer
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Modal)
                                 If f Is Nothing Then Return
                                 tmr.Stop()
                                 act(f)
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    Public Sub Answer(ByVal result As DialogResult)
        WhenShown(Of Form)(Sub(f) f.DialogResult = result)
    End Sub

    ' Runs a private member of a screen, as its event would.
    Public Sub Run(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object)
        target.GetType.GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, args)
    End Sub
End Module

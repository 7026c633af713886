''' <summary>
''' The program's two jobs and the OS-name rules they rest on. One class, so that xunit runs
''' these one after another: Windows Forms and the faked OSVersion are not shared between threads.
''' </summary>
Public Class Form1Tests

#Region " Start "

    ''' <summary>
    ''' Application.Idle is raised only while a message loop runs, so the handler sees the window
    ''' Main opens, and closing it lets Main return to this test.
    ''' </summary>
    <Fact()>
    Public Sub Main_OpensTheTestProgramWindow()
        Dim sFormText As String = Nothing
        Dim sButtonText As String = Nothing
        Dim onIdle As EventHandler =
            Sub(ByVal sender As Object, ByVal e As EventArgs)
                ' OpenForms(0) relies on Main's window being the only open form when the loop
                ' first goes idle.
                Dim frm As Form = Application.OpenForms(0)
                sFormText = frm.Text
                sButtonText = frm.Controls("Button1").Text
                frm.Close()
            End Sub

        AddHandler Application.Idle, onIdle
        Try
            TestOSFrameworkChecks.Form1.Main()
        Finally
            ' Removed in Finally so the handler cannot fire during later tests, even when Main
            ' throws.
            RemoveHandler Application.Idle, onIdle
        End Try

        Assert.Equal(" Test Program", sFormText)
        Assert.Equal("Check OS and .NET Framework", sButtonText)
    End Sub

#End Region

#Region " Check OS and .NET Framework "

    <Fact()>
    Public Sub ButtonClick_WritesOSAndFrameworkLines()
        Using frm As New TestOSFrameworkChecks.Form1()
            ' PerformClick does nothing unless the button can be selected, which needs the form
            ' shown.
            frm.Show()
            CType(frm.Controls("Button1"), Button).PerformClick()

            ' The expected unknown assumes the host OS lies outside the names IsFoundOS knows, as
            ' the theory's 10.0 case does.
            Assert.Equal("Operating System: unknown" & vbCrLf & vbCrLf &
                         "Framework 2.0 not installed (" & Environment.Version.ToString & ")" &
                         vbCrLf & vbCrLf, frm.Controls("txtOutput").Text)
        End Using
    End Sub

    ''' <summary>
    ''' Each branch of IsFoundOS once, with Environment.OSVersion set for the case. Nothing is
    ''' shown while it is set: Windows Forms reads OSVersion too.
    ''' </summary>
    <Theory()>
    <InlineData(PlatformID.Win32Windows, "4.0", True, "Windows 95")>
    <InlineData(PlatformID.Win32Windows, "4.10", True, "Windows 98")>
    <InlineData(PlatformID.Win32Windows, "4.90", True, "Windows Me")>
    <InlineData(PlatformID.Win32Windows, "4.5", False, "")>
    <InlineData(PlatformID.Win32NT, "3.51", True, "Windows NT 3.51")>
    <InlineData(PlatformID.Win32NT, "4.0", True, "Windows NT 4.0")>
    <InlineData(PlatformID.Win32NT, "5.0", True, "Windows 2000")>
    <InlineData(PlatformID.Win32NT, "5.1", True, "Windows XP")>
    <InlineData(PlatformID.Win32NT, "5.2", True, "Windows Server 2003")>
    <InlineData(PlatformID.Win32NT, "5.3.0.0", True, "Version 5.3.0.0")>
    <InlineData(PlatformID.Win32NT, "6.0", True, "Windows Vista")>
    <InlineData(PlatformID.Win32NT, "6.1", True, "Windows 7")>
    <InlineData(PlatformID.Win32NT, "6.2.9200.0", True, "Version 6.2.9200.0")>
    <InlineData(PlatformID.Win32NT, "10.0", False, "")>
    Public Sub IsFoundOS_NamesEachKnownVersion(ByVal platform As PlatformID, ByVal sVersion As String,
                                               ByVal bExpected As Boolean, ByVal sExpectedName As String)
        ' Environment caches OSVersion in a private static field; it is picked by type, and Single
        ' throws unless exactly one such field exists.
        Dim osField As FieldInfo = GetType(Environment).GetFields(BindingFlags.Static Or BindingFlags.NonPublic).
            Single(Function(f) f.FieldType Is GetType(OperatingSystem))
        Dim isFoundOS As MethodInfo = GetType(TestOSFrameworkChecks.Form1).
            GetMethod("IsFoundOS", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' IsFoundOS takes the name by reference, so Invoke writes it back into args(0).
        Dim args As Object() = {""}
        Dim bFound As Boolean

        Using frm As New TestOSFrameworkChecks.Form1()
            ' The real value is restored in Finally so later tests and Windows Forms never see the
            ' faked OS.
            Dim savedOS As Object = osField.GetValue(Nothing)
            osField.SetValue(Nothing, New OperatingSystem(platform, New Version(sVersion)))
            Try
                bFound = CBool(isFoundOS.Invoke(frm, args))
            Finally
                osField.SetValue(Nothing, savedOS)
            End Try
        End Using

        Assert.Equal(bExpected, bFound)
        Assert.Equal(sExpectedName, args(0))
    End Sub

#End Region

End Class

' Shows the running operating system and runtime version in a text box when the button is clicked.
' The click handler calls two helpers. Each one clears a ByRef string, fills it with a description
' and returns whether the value was recognised. The handler picks its message from that result. OS
' detection reads the platform and version numbers from Environment.OSVersion, and the runtime
' check reads Environment.Version.
Imports System
Imports System.Environment
Imports System.Windows.Forms

Public Class Form1

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Declarations "

#End Region

#Region " Main Method "

    ''' <summary>
    ''' Windows Forms needs the UI thread to be a single-threaded apartment, so Main carries
    ''' STAThread before running the default Form1 instance.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        ' Calling Application.Run transfers control to the Windows message queue
        Application.Run(My.Forms.Form1)
    End Sub

#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles Button1.Click
        ' One string is reused for both checks; each helper resets it to empty first, so OS text
        ' never leaks into the framework line.
        Dim sDetails As String = ""
        If IsFoundOS(sDetails) Then
            ' Plain assignment replaces earlier output, so repeated clicks do not pile up text.
            Me.txtOutput.Text = "Operating System: " + sDetails + vbCrLf + vbCrLf
        Else
            Me.txtOutput.Text = "Operating System: unknown" + vbCrLf + vbCrLf
        End If

        If IsFramework20Running(sDetails) Then
            Me.txtOutput.Text &= "Framework " + sDetails + vbCrLf + vbCrLf
        Else
            ' On another runtime the parentheses show the actual version string that was read.
            Me.txtOutput.Text &= "Framework 2.0 not installed (" + sDetails + ")" + vbCrLf + vbCrLf
        End If
    End Sub

    Private Function IsFramework20Running(ByRef sFrameworkVersion As String) As Boolean
        sFrameworkVersion = ""
        Try
            sFrameworkVersion = System.Environment.Version.ToString
            ' This is a string prefix test, e.g. "2.0.50727.42" gives True while "4.0.30319.42000"
            ' gives False.
            IsFramework20Running = sFrameworkVersion.StartsWith("2.0")
        Catch e As Exception
            IsFramework20Running = True
        End Try
    End Function
    Private Function IsFoundOS(ByRef sNameOfOS As String) As Boolean
        sNameOfOS = ""

        Try
            With Environment.OSVersion
                ' The Win32Windows family is told apart by minor version only; Win32NT is told
                ' apart by major version, then minor.
                Select Case .Platform
                    Case PlatformID.Win32Windows
                        ' Minor values other than 0, 10 or 90 leave this Select without returning
                        ' and fall through to Return False.
                        Select Case .Version.Minor
                            Case 0
                                sNameOfOS = "Windows 95"
                                Return True
                            Case 10
                                If .Version.Build = 2222 Then
                                    sNameOfOS = "Windows 98 Second Edition"
                                    Return True
                                Else
                                    sNameOfOS = "Windows 98"
                                    Return True
                                End If
                            Case 90
                                sNameOfOS = "Windows Me"
                                Return True
                        End Select
                    Case PlatformID.Win32NT
                        Select Case .Version.Major
                            Case 3
                                sNameOfOS = "Windows NT 3.51"
                                Return True
                            Case 4
                                sNameOfOS = "Windows NT 4.0"
                                Return True
                            Case 5
                                If .Version.Minor = 0 Then
                                    sNameOfOS = "Windows 2000"
                                ElseIf .Version.Minor = 1 Then
                                    sNameOfOS = "Windows XP"
                                ElseIf .Version.Minor = 2 Then
                                    sNameOfOS = "Windows Server 2003"
                                Else
                                    ' An unlisted minor version still counts as found, reported as
                                    ' the raw version string.
                                    sNameOfOS = "Version " + .Version.ToString
                                End If
                                Return True
                            Case 6
                                If .Version.Minor = 0 Then
                                    sNameOfOS = "Windows Vista"
                                ElseIf .Version.Minor = 1 Then
                                    sNameOfOS = "Windows 7"
                                Else
                                    sNameOfOS = "Version " + .Version.ToString
                                End If
                                Return True
                        End Select
                End Select

            End With

            ' Reached for other platforms or unmatched major versions; the name stays empty and
            ' the caller prints "unknown".
            Return False
        Catch e As Exception
            Return False
        End Try
    End Function
End Class

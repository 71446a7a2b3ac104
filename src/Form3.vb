Imports System.IO
Imports System.Windows.Forms
Imports System.Security
Imports System.Management
Public Class Form3
    Public dlgresult As DialogResult
    Public ServiceStat As String
    Public ServiceVersion As String
    Public TridiumPath As String = Nothing
    Public AllFolders() As String
    Public NiagaraFolders As New ArrayList
    Dim MyProperties As New clsAXPaths
    Property EnableUAC As Boolean = True
    Property UACUIAccess As Boolean = True

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ToolTip1.SetToolTip(ComboBox1, "Select the AX version you want to switch to")
        PropertyGrid1.SelectedObject = MyProperties
        ' Each non-empty setting is searched as a root; if two settings hold the same root, its
        ' installs are added to the combo twice.
        For Each sprv As System.Configuration.SettingsPropertyValue In My.Settings.PropertyValues


            If sprv.PropertyValue <> Nothing Then
                DirSearch(sprv.PropertyValue.ToString)
            End If
        Next
        GetPathOfService("Niagara")
    End Sub
    ' Procedure that looks for all the Niagara install folders
    Sub DirSearch(ByVal sDir As String)

        Dim d As String
        Try
            Dim FI As FileInfo
            Dim filepath As String
            ' Only direct subfolders that contain bin\plat.exe are taken, so
            ' root\install\bin\plat.exe adds root\install, while deeper installs are not found.
            For Each d In Directory.GetDirectories(sDir)
                filepath = String.Format("{0}\bin\plat.exe", d)
                FI = New FileInfo(filepath)
                If FI.Exists Then
                    NiagaraFolders.Add(d)
                    ComboBox1.Items.Add(d)
                End If
            Next

        Catch excpt As Exception
            MsgBox(excpt.Message)
        End Try
    End Sub

    Private Sub ButSwitch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSwitch.Click
        Dim AXwb_wPath, AXwbPath, PlatFullName As String
        Dim AXFolder As String
        RichTextBox1.Clear()
        Dim result As String
        Dim wb_wproc, wbproc As Process()
        Dim procwb_w, procwb As Process
        Try
            ' Check the selected value and if it is nothing then return
            If ComboBox1.SelectedItem = Nothing Then
                MsgBox("Please select to which version you want to switch to")
                Exit Sub

            Else
                AXFolder = ComboBox1.SelectedItem
                PlatFullName = String.Format("{0}\bin\plat.exe", AXFolder)
                AXwb_wPath = String.Format("{0}\bin\wb_w.exe", AXFolder)
                AXwbPath = String.Format("{0}\bin\wb.exe", AXFolder)
                result = RunCMD(PlatFullName, "installdaemon")
                ' If we get a message back then display
                If InStr(result, "service successfully installed") > 0 Then
                    DisplayText("the Platform Daemon installed and started successfully! Starting corresponding AX version...")
                    GetPathOfService("Niagara")
                    ' Set array of AX Exe
                    wb_wproc = Process.GetProcessesByName("wb_w")
                    wbproc = Process.GetProcessesByName("wb")
                    ' Close any AX
                    For Each procwb_w In wb_wproc
                        procwb_w.CloseMainWindow()
                    Next
                    For Each procwb In wbproc
                        procwb.CloseMainWindow()
                    Next
                    ' start frontend with console or not
                    If CheckBox1.CheckState = CheckState.Checked Then
                        Process.Start(AXwbPath)
                        DisplayText("AX Started!")
                    Else
                        Process.Start(AXwb_wPath)
                        DisplayText("AX Started!")
                    End If
                Else
                    MsgBox("There was a problem installing the Platform Daemon!")
                End If


            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Refreshes the labels after success, install failure or a caught exception; the
        ' empty-selection Exit Sub returns before this line.
        GetPathOfService("Niagara")
    End Sub

    ' Get the path which the windows service is pointing to
    Sub GetPathOfService(ByVal serviceName As String)

        ' Backslashes and single quotes are escaped so the name stays inside the WQL string
        ' literal; a name like a'b is sent as a\'b.
        Dim query As New WqlObjectQuery(String.Format("SELECT * FROM Win32_Service WHERE Name = '{0}'", Replace(Replace(serviceName, "\", "\\"), "'", "\'")))

        Using searcher As New ManagementObjectSearcher(query)

            Using queryCollection As ManagementObjectCollection = searcher.Get()

                ' When no service has this name, the loop body never runs and both labels keep their
                ' previous text.
                For Each m As ManagementObject In queryCollection
                    Using m

                        Lblversion.Text = m.GetPropertyValue("PathName").ToString
                        LblStat.Text = m.GetPropertyValue("State").ToString

                    End Using
                Next

            End Using
        End Using

    End Sub
    ' Get the path to the image niagaraD is installed from
    Function GetNiagaraServiceImagePath(ByVal serviceName As String) As String
        Dim img As String
        Try
            Dim query As New WqlObjectQuery(String.Format("SELECT * FROM Win32_Service WHERE Name = '{0}'", Replace(Replace(serviceName, "\", "\\"), "'", "\'")))
            Using searcher As New ManagementObjectSearcher(query)
                Using queryCollection As ManagementObjectCollection = searcher.Get()
                    ' Only the first matching service is read; with no match or a query error, img is
                    ' returned as Nothing.
                    For Each m As ManagementObject In queryCollection
                        Using m
                            img = m.GetPropertyValue("PathName").ToString
                        End Using
                        Exit For
                    Next
                End Using
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return img
    End Function
    ' When the use clicks the Help button (question mark in the title bar), the 
    ' ControlBox property must be true, the HelpButton propert must be set to true
    ' MaximizeBox property and MinimizeBox property must be set to false.
    Private Sub Form3_HelpButtonClicked(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Dim aboutBox As New AboutBox1
        aboutBox.ShowDialog()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '' README - for some odd reasons I cannot start a procees from Windows Service - not sure why 
        Dim target As String = GetNiagaraServiceImagePath("Niagara")
        ' The match is case-sensitive: a path ending in \bin\niagarad.exe becomes \bin\wb_w.exe,
        ' and any other casing is passed on unchanged.
        Process.Start(target.Replace("niagarad.exe", "wb_w.exe"))
    End Sub
    ' Prompt the user for the path where a version of the 
    ' frontend can be found 
    Private Sub promptUserForPath()
        ' Get the path from the registry settings file
        Dim Dirname As String = Nothing

        If Dirname = "" Then
        Else
            FolderBrowserDialog1.SelectedPath = Dirname
        End If
        dlgresult = FolderBrowserDialog1.ShowDialog()
        If dlgresult = DialogResult.OK Then
            ' Procedure that gets called when the OK button has been clicked
            DirSearch(FolderBrowserDialog1.SelectedPath)
            ' Items.Count also counts entries from earlier searches, so this message appears only
            ' while the list is still empty.
            If ComboBox1.Items.Count = 0 And dlgresult = DialogResult.OK Then
                MsgBox("No AX installations found under that directory! Please choose the common folder under which all your AX installations resides.", MsgBoxStyle.Critical)
            Else
                ' Save the value in the settings
                My.Settings.CommonFolderPath = FolderBrowserDialog1.SelectedPath
                ' Save the value in the TridiumPath Variable (which is used elsewhere)
                TridiumPath = My.Settings.CommonFolderPath
            End If
        Else
            Exit Sub
        End If
    End Sub
    ' Runs a program and returns its standard output
    Public Function RunCMD(ByVal fileName As String, ByVal args As String) As String
        Dim output As String = String.Empty
        'Starts the command line process.
        Dim info As New ProcessStartInfo(fileName)
        ' Must be False, or standard output cannot be redirected.
        info.UseShellExecute = False
        'Process arguments are set, such as a command to run.
        info.Arguments = args
        'The standard input is assigned to be this program.
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        'Process is hidden.
        info.CreateNoWindow = True

        Using pro As Process = Process.Start(info)

            'Reads the standard output of the process.
            ' ReadToEnd blocks until plat closes its output, so the form stays unresponsive while
            ' installdaemon runs.
            output = pro.StandardOutput.ReadToEnd()

        End Using
        Return output
    End Function
    Private Sub DisplayText(ByVal TexttoShow As String)

        RichTextBox1.AppendText(TexttoShow + vbCrLf)
        RichTextBox1.SelectionStart = RichTextBox1.Text.Length
        RichTextBox1.ScrollToCaret()

    End Sub
    Private Sub ToolTip1_Popup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles ToolTip1.Popup

    End Sub
    '' This sub is executed when the user changes a path in the property grid
    Private Sub PropertyGrid1_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertyGrid1.PropertyValueChanged

        Dim PropertyName As String = e.ChangedItem.PropertyDescriptor.Name
        Dim PathAXExist As Boolean = CheckAXExist(e.ChangedItem.Value)
        Dim PathExist As Boolean = CheckForDuplicate(e.ChangedItem.Value, PropertyName)
        ' A rejected value is cleared from its slot and settings are saved; either way the combo is
        ' then filled anew from the saved roots, so a replaced or re-entered root leaves no stale entries.
        If PathAXExist = False Or PathExist = True Then
            Select Case PropertyName
                Case "AXPath1"
                    MyProperties.AXPath1 = Nothing
                    My.Settings.Save()
                Case "AXPath2"
                    MyProperties.AXPath2 = Nothing
                    My.Settings.Save()
                Case "AXPath3"
                    MyProperties.AXPath3 = Nothing
                    My.Settings.Save()
                Case "AXPath4"
                    MyProperties.AXPath4 = Nothing
                    My.Settings.Save()
                Case "AXPath5"
                    MyProperties.AXPath5 = Nothing
                    My.Settings.Save()
            End Select
            If PathAXExist = False Then
                MsgBox("No AX installations found under that directory! ", MsgBoxStyle.Critical)
            End If
            If PathExist = True Then
                MsgBox("Path already exist in the list! ", MsgBoxStyle.Critical)
            End If
        End If
        ComboBox1.Items.Clear()
        NiagaraFolders.Clear()
        For Each sprv As System.Configuration.SettingsPropertyValue In My.Settings.PropertyValues
            If sprv.PropertyValue <> Nothing Then DirSearch(sprv.PropertyValue.ToString)
        Next

    End Sub
    ' Check the directory that the user has put in the property grid
    Private Function CheckAXExist(ByVal DirName As String) As Boolean
        Dim filepath As String
        Dim d As String
        Try
            Dim FI As FileInfo
            For Each d In Directory.GetDirectories(DirName)
                filepath = String.Format("{0}\bin\plat.exe", d)
                FI = New FileInfo(filepath)
                If FI.Exists Then
                    Return True
                End If
            Next
            Return False
        Catch excpt As Exception
            MsgBox(excpt.Message)
        End Try
    End Function
    ' Check for duplicate
    Private Function CheckForDuplicate(ByVal dirname As String, ByVal setName As String) As Boolean
        ' True when the value equals a path stored in a different slot, e.g. CommonFolderPath2's
        ' value entered as AXPath1; a match on the slot's own setting returns False.
        Select Case dirname
            Case My.Settings.CommonFolderPath
                If Not setName = "AXPath1" Then
                    Return True
                End If
            Case My.Settings.CommonFolderPath2
                If Not setName = "AXPath2" Then
                    Return True
                End If
            Case My.Settings.CommonFolderPath3
                If Not setName = "AXPath3" Then
                    Return True
                End If
            Case My.Settings.CommonFolderPath4
                If Not setName = "AXPath4" Then
                    Return True
                End If
            Case My.Settings.CommonFolderPath5
                If Not setName = "AXPath5" Then
                    Return True
                End If
            Case Else
                Return False
        End Select

    End Function
End Class

' Stand-in for a Niagara AX install's bin\plat.exe, bin\wb.exe and bin\wb_w.exe: one program, laid out
' under each of the three names, that acts by the name it was started under.
'   plat.exe installdaemon  records the service "Niagara" at <install>\bin\niagarad.exe, Running, in the
'                           WMI stand-in's record of services (stubs/System.Management).
'   wb.exe, wb_w.exe        open a window titled with their name and their install's folder.
Imports System.IO
Imports System.Windows.Forms

Module Niagara

    Sub Main(ByVal args() As String)
        Dim exe As String = Reflection.Assembly.GetEntryAssembly().Location
        Dim name As String = Path.GetFileNameWithoutExtension(exe)
        Dim install As String = Path.GetDirectoryName(Path.GetDirectoryName(exe))
        If Not name.Equals("plat", StringComparison.OrdinalIgnoreCase) Then
            Application.Run(New Form With {.Text = String.Format("{0} - {1}", name, install)})
        ElseIf args.Length > 0 AndAlso args(0) = "installdaemon" Then
            InstallDaemon(install)
        End If
    End Sub

    ' Puts the Niagara service, pointing at this install, in place of any earlier one in the record.
    Sub InstallDaemon(ByVal install As String)
        Try
            Dim record As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "System.Management", "services.txt")
            Dim services As New List(Of String)
            If File.Exists(record) Then services.AddRange(File.ReadAllLines(record).Where(Function(line) Not line.StartsWith("Niagara" & ControlChars.Tab)))
            services.Add(String.Join(ControlChars.Tab, "Niagara", String.Format("{0}\bin\niagarad.exe", install), "Running"))
            Directory.CreateDirectory(Path.GetDirectoryName(record))
            File.WriteAllLines(record, services)
            Console.WriteLine("Niagara service successfully installed and started.")
        Catch ex As Exception
            Console.WriteLine("The Niagara service could not be recorded: " & ex.Message)
        End Try
    End Sub

End Module

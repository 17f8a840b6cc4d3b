''' <summary>
''' Stand-in for the product's installer, which these machines lack. It leaves what the real one
''' leaves for Panel_master and the uninstaller: throttlevariable.ini in %appdata%\THROTTLEINDICATOR,
''' a Random-mode file whose record 1 is the install folder and record 2 the simulator root ending
''' in a separator; the gauge package Gauges\THROTTLEINDICATOR.CAB under the simulator root; and
''' Panel_master.exe with both manuals in the install folder. The package and the manuals are empty
''' placeholders. Usage: Installer.exe simulator_root install_folder
''' </summary>
Public Module Установщик
    Sub Main(ByVal args() As String)
        Установить(args(0), args(1))
    End Sub

    Public Sub Установить(ByVal simroot As String, ByVal Install_folder As String)
        If Not simroot.EndsWith(IO.Path.DirectorySeparatorChar) Then simroot = simroot & IO.Path.DirectorySeparatorChar
        Dim Crewfolder As String = Environment.GetEnvironmentVariable("appdata") & "\THROTTLEINDICATOR"
        IO.Directory.CreateDirectory(Crewfolder)
        FileOpen(1, Crewfolder & "\throttlevariable.ini", OpenMode.Random)
        FilePut(1, Install_folder, 1)
        FilePut(1, simroot, 2)
        FileClose(1)
        IO.Directory.CreateDirectory(simroot & "Gauges")
        IO.File.WriteAllBytes(simroot & "Gauges\THROTTLEINDICATOR.CAB", New Byte() {})
        IO.Directory.CreateDirectory(Install_folder)
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Panel_master.exe"), Install_folder & "\Panel_master.exe", True)
        IO.File.WriteAllBytes(Install_folder & "\Индикатор РУД Инструкция.pdf", New Byte() {})
        IO.File.WriteAllBytes(Install_folder & "\Инструкция.pdf", New Byte() {})
    End Sub
End Module

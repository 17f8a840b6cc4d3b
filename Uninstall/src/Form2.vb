''' <summary>
''' Uninstalls the gauge as soon as the form loads, then offers to remove the program folders when
''' the finish button is clicked. Form2_Load reads the install folder and simulator root from a
''' random-access settings file, then deletes files and the settings folder. It then walks the
''' aircraft panel folders through Очищаем_файлы_панелей. That routine calls Удаление_панели and
''' Удаление_гауги, which each read a Panel.cfg into an array with a slot for each line, drop lines,
''' renumber entries and write the file back in code page 1251. Install_folder and simroot are
''' shared by every step, so the settings file must be read before any panel file is touched.
''' </summary>
Partial Public Class Form2
    ''' <summary>
    ''' Record 1 of throttlevariable.ini; the installed files and the folder removed by the batch
    ''' script both come from it.
    ''' </summary>
    Dim Install_folder As String = ""
    ''' <summary>
    ''' Record 2 of the same file; it is joined to Gauges\ and SimObjects\ with no separator, so it
    ''' must end with a backslash.
    ''' </summary>
    Dim simroot As String = ""
    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sets the shared F2 from Module1 and swaps the visible form; Button1 stays hidden until
        ' every step below has run.
        F2 = Me
        Me.Show() 'отображаем Form2
        F1.Hide() 'спрятали Form1
        Button1.Hide() 'спрятали кнопку "Готово"

        Dim UninstallKey As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall\THROTTLEINDICATOR"
        ' Passing False means a missing key is ignored instead of raising an exception.
        My.Computer.Registry.LocalMachine.DeleteSubKey(UninstallKey, False) 'Удаляем ветку в реестре
        ProgressBar1.PerformStep() 'увеличиваем шкалу
        'ярлык с рабочего стола
        Dim Desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        System.IO.File.Delete(Desktop & "\" & "Мастер установки Индикатора РУД.lnk")
        'проверяем чтение из файла
        Dim My_appdatapath As String = Environment.GetEnvironmentVariable("appdata") & "\" & "THROTTLEINDICATOR"
        Dim throttel_ini As String = My_appdatapath & "\" & "throttlevariable.ini"
        ' In Random mode FileGet reads fixed records: record 1 goes to Install_folder and record 2
        ' to simroot, and file number 1 is closed before anything else uses it.
        FileOpen(1, throttel_ini, OpenMode.Random) 'путь к файлу, откуда будем считывать данные
        FileGet(1, Install_folder, 1)
        FileGet(1, simroot, 2)
        FileClose(1)
        'проверяем наличие файла CAB в папке Gauges
        If System.IO.File.Exists(simroot & "Gauges\" & "THROTTLEINDICATOR.CAB") Then
            'удаляем его
            System.IO.File.Delete(simroot & "Gauges\" & "THROTTLEINDICATOR.CAB")
        End If
        ProgressBar1.PerformStep()
        If System.IO.File.Exists(Install_folder & "\Panel_master.exe") Then
            System.IO.File.Delete(Install_folder & "\Panel_master.exe")
        End If
        ProgressBar1.PerformStep()
        If System.IO.File.Exists(Install_folder & "\Инструкция.pdf") Then System.IO.File.Delete(Install_folder & "\Инструкция.pdf")
        ProgressBar1.PerformStep() 'увеличиваем шкалу
        'проверяем наличие папки THROTTLEINDICATOR в AppDAta C:\Users\USERNAME\AppData\Roaming\THROTTLEINDICATOR
        If System.IO.Directory.Exists(My_appdatapath) Then удаление_папки(My_appdatapath)
        ProgressBar1.PerformStep()
        '' Конец удаления

        'очистка файлов панелей
        Очищаем_файлы_панелей("Airplanes")
        Очищаем_файлы_панелей("Rotorcraft")
        ProgressBar1.PerformStep() 'увеличиваем шкалу
        Button1.Show()
        ProgressBar1.Hide()
    End Sub

    ''' <summary>
    ''' Looks two levels below simroot\SimObjects\&lt;folder&gt;\, at each aircraft folder and then
    ''' each of its subfolders that looks like a panel folder, and cleans the Panel.cfg found there.
    ''' </summary>
    Sub Очищаем_файлы_панелей(ByVal Имя_папки As String)
        Имя_папки = simroot & "SimObjects\" & Имя_папки & "\"
        If System.IO.Directory.Exists(Имя_папки) Then
            Dim SDirektories() As String = System.IO.Directory.GetDirectories(Имя_папки)
            For Each Папка In SDirektories
                ' Aircraft whose path contains one of these four names are skipped entirely; InStr
                ' matches anywhere in the full path.
                If Not ((InStr(Папка, "BOB") <> 0) Or (InStr(Папка, "DG808S") <> 0) Or (InStr(Папка, "DH_Dash8_100") <> 0) _
                   Or (InStr(Папка, "PA28_180") <> 0)) Then
                    Dim SDirektoriesPanel() As String = System.IO.Directory.GetDirectories(Папка)
                    For Each ПапкаПанелей In SDirektoriesPanel
                        ' A subfolder qualifies when its path has Panel or panel but no Panel_, so
                        ' Panel.1 passes and Panel_x does not.
                        If (InStr(ПапкаПанелей, "Panel_") = 0) AndAlso _
                                 ((InStr(ПапкаПанелей, "Panel") <> 0) Or (InStr(ПапкаПанелей, "panel") <> 0)) Then
                            ' Each Удаление_панели call targets one gauge variant and rewrites the
                            ' file, so each pass rereads what the previous pass wrote; the ontop
                            ' gauge line is removed last.
                            If System.IO.File.Exists(ПапкаПанелей & "\" & "Panel.cfg") Then

                                Удаление_панели(ПапкаПанелей & "\" & "Panel.cfg", "Индикатор РУД", "gauge00=THROTTLEINDICATOR!Default,0,0,0,0", 8)
                                Удаление_панели(ПапкаПанелей & "\" & "Panel.cfg", "Индикатор РУД", "gauge00=THROTTLEINDICATOR!Withoutreverse,0,0,0,0", 8)
                                Удаление_панели(ПапкаПанелей & "\" & "Panel.cfg", "Индикатор РУД", "gauge00=THROTTLEINDICATOR!FA18,0,0,0,0", 8)
                                Удаление_панели(ПапкаПанелей & "\" & "Panel.cfg", "Индикатор РУД", "gauge00=THROTTLEINDICATOR!PMDG,0,0,0,0", 8)
                                Удаление_панели(ПапкаПанелей & "\" & "Panel.cfg", "Индикатор РУД", "gauge00=THROTTLEINDICATOR!PTu154b2FSX,0,0,0,0", 8)

                                Удаление_гауги(ПапкаПанелей & "\" & "Panel.cfg", "THROTTLEINDICATOR!ontop,2,2,2,2")
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Works out which start-menu and program folders to remove, asks the user, then hands the
    ''' deletion to a batch file in TEMP so it runs after this process has gone.
    ''' </summary>
    Private Sub Кнопка_готово(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Folder1 As String
        Dim Folder2 As String
        Dim ProgFolder1 As String
        Dim Resultdelfolder As MsgBoxResult
        Dim TempFolder As String
        Dim counter As Integer
        Dim ProgFolder1Name As String
        Dim ProgFolder As String

        ProgFolder1 = Environment.GetFolderPath(Environment.SpecialFolder.Programs) & "\AlmeTo\Индикатор РУД для FSX(P3D)" 'папка в %HOMEPATH%\Microsoft\Windows\Start Menu\Programs\AlmeTo\
        ProgFolder1Name = Environment.GetFolderPath(Environment.SpecialFolder.Programs) & "\AlmeTo"
        'соответственно папка, где временные файлы
        TempFolder = Environment.GetEnvironmentVariable("TEMP")
        If Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE") = "x86" Then
            ProgFolder = Environment.GetEnvironmentVariable("ProgramFiles")
        Else
            ProgFolder = Environment.GetEnvironmentVariable("ProgramFiles(x86)")
        End If
        ProgFolder = ProgFolder & "\AlmeTo"
        counter = 0

        ' If the parent start-menu folder holds more than one subfolder, only this product's
        ' subfolder is removed; with one or none the whole parent goes. For example, two
        ' subfolders give Folder1 = ProgFolder1.
        If IO.Directory.Exists(ProgFolder1Name) Then
            For Each Dir As String In IO.Directory.GetDirectories(ProgFolder1Name)
                If IO.Directory.Exists(Dir) Then counter += 1
            Next
            If counter > 1 Then
                Folder1 = ProgFolder1
            Else
                Folder1 = ProgFolder1Name
            End If
        Else
            ' Without the parent folder only the product folder is checked; an empty Folder1 is
            ' passed to the batch file as an empty quoted argument.
            If IO.Directory.Exists(ProgFolder1) Then
                Folder1 = ProgFolder1
            Else
                Folder1 = ""
            End If
        End If

        ' The box shows Yes, No and Cancel, and only Yes leads to deletion.
        Resultdelfolder = MsgBox("Будет удалена папка " & Install_folder, MsgBoxStyle.Information + MsgBoxStyle.YesNoCancel, "Внимание!")
        If Resultdelfolder = MsgBoxResult.Yes Then
            counter = 0
            ' Same rule for the program folder when Install_folder lies in it: with more than one
            ' subfolder under ProgFolder only Install_folder goes, otherwise the whole ProgFolder.
            If IO.Directory.Exists(ProgFolder) AndAlso Install_folder.StartsWith(ProgFolder & "\", StringComparison.OrdinalIgnoreCase) Then
                For Each Dir As String In IO.Directory.GetDirectories(ProgFolder)
                    If IO.Directory.Exists(Dir) Then counter += 1
                Next
                If counter > 1 Then
                    Folder2 = Install_folder
                Else
                    Folder2 = ProgFolder
                End If
            Else
                If IO.Directory.Exists(Install_folder) Then
                    Folder2 = Install_folder
                Else
                    Folder2 = ""
                End If
            End If

            ' A path with invalid characters is blanked so it never reaches rd.
            If Folder2.IndexOfAny(IO.Path.GetInvalidPathChars()) >= 0 Then Folder2 = ""

            ' The script waits about two seconds with three pings so this process can exit,
            ' removes %1 and %2 recursively without prompting, then deletes itself through %3.
            Dim record As String = "cd " & TempFolder & vbNewLine & " ping 127.0.0.1 -n 3" & vbNewLine & "rd /S /Q %1" & vbNewLine & "rd /S /Q %2" & vbNewLine & "del /F /Q %3"
            Dim sw As New IO.StreamWriter(TempFolder & "\crewdel.bat")
            sw.WriteLine(record)
            sw.Close()
            ' Each argument is wrapped in quotes so paths with spaces arrive as one argument.
            Shell(TempFolder & "\crewdel.bat " & """" & Folder1 & """" & " " & """" & Folder2 & """" & " """ & TempFolder & "\crewdel.bat""", AppWinStyle.Hide)
        ElseIf Resultdelfolder = MsgBoxResult.No Then
        ElseIf Resultdelfolder = MsgBoxResult.Cancel Then
        End If
        ' F1 is closed for every answer, including No and Cancel.
        F1.Close()
    End Sub
    ''' <summary>
    ''' F1 was only hidden in Form2_Load, so it is closed here as well.
    ''' </summary>
    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FormClosing
        F1.Close()
    End Sub

    ''' <summary>
    ''' Deletes only the files directly inside the folder, then the folder; Directory.Delete without
    ''' the recursive flag fails if a subfolder remains.
    ''' </summary>
    Sub удаление_папки(ByVal Имя_папки As String)
        Dim Files() As String = System.IO.Directory.GetFiles(Имя_папки)
        For Each name As String In Files
            System.IO.File.Delete(name)
        Next
        System.IO.Directory.Delete(Имя_папки)
    End Sub
    ''' <summary>
    ''' Drops the WindowNN entry whose value contains название_панели and shifts later WindowNN
    ''' entries down, then drops the строк_в_блоке lines ending at последняя_строка_блока and
    ''' decrements every later [WindowNN] header.
    ''' </summary>
    Public Sub Удаление_панели(ByVal Путь As String, ByVal название_панели As String, ByVal последняя_строка_блока As String, ByVal строк_в_блоке As Integer)
        ' Lines are stored from slot 1, one slot for each line of the file; slot 0 is never filled
        ' by a read.
        Dim sLineArrayPanel(0 To System.IO.File.ReadAllLines(Путь, System.Text.Encoding.GetEncoding(1251)).Length) As String
        Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(1251)
        Dim MyFile As New System.IO.StreamReader(Путь, encoding)
        Dim li As Integer
        li = 1
        Dim jj As Integer
        jj = -1
        Dim block_str As Integer
        block_str = 0
        Dim strPanel As String
        Dim delstr As Boolean

        Do While MyFile.Peek <> -1
            sLineArrayPanel(li) = MyFile.ReadLine()
            ' For window08=<name>, Mid from position 7 gives 08, so block_str = 8; li -= 1 makes
            ' the next read overwrite this line, dropping it.
            If InStr(sLineArrayPanel(li), "=" & название_панели) <> 0 Then
                block_str = Mid(sLineArrayPanel(li), 7, 2)
                li -= 1
            End If
            ' jj starts at -1 and the line now at li is the one before the dropped entry, so it is
            ' rewritten with block_str - 1 and keeps its number (window07 stays window07); the
            ' next entry gets 8 + 0, so window09 becomes window08.
            If block_str <> 0 Then
                If (sLineArrayPanel(li).StartsWith("Window") Or _
                        sLineArrayPanel(li).StartsWith("window")) AndAlso _
                        Char.IsDigit(GetChar(sLineArrayPanel(li), 8)) Then
                    sLineArrayPanel(li) = sLineArrayPanel(li).Remove(6, 2)
                    ' Str puts a leading space before a positive number, which LTrim removes;
                    ' values under 10 get a leading zero, so 7 becomes 07.
                    If (block_str + jj) < 10 Then strPanel = "0" & LTrim(Str(block_str + jj)) Else strPanel = block_str + jj
                    sLineArrayPanel(li) = sLineArrayPanel(li).Insert(6, strPanel)
                    jj += 1
                End If
            End If
            ' Moving li back by строк_в_блоке means the following reads overwrite this line and,
            ' with 8, the 7 before it, removing the whole block.
            If sLineArrayPanel(li) = последняя_строка_блока Then
                li -= строк_в_блоке
                delstr = True
                jj = 0
            End If
            ' delstr is never cleared, so from here on every [WindowNN] header, starting with the
            ' line now at li, loses one: Mid from position 8 reads 09 and [Window09] becomes
            ' [Window08].
            If delstr = True Then
                If sLineArrayPanel(li).StartsWith("[Window") Then
                    block_str = Mid(sLineArrayPanel(li), 8, 2)
                    sLineArrayPanel(li) = sLineArrayPanel(li).Remove(7, 2)
                    If block_str - 1 < 10 Then strPanel = "0" & LTrim(Str(block_str - 1)) Else strPanel = block_str - 1
                    sLineArrayPanel(li) = sLineArrayPanel(li).Insert(7, strPanel)
                    jj += 1
                End If
            End If
            li += 1
        Loop

        MyFile.Close()
        ' li has already stepped past the last stored line, so the line count is li - 1.
        Dim l As Integer = li - 1
        ' The read-only attribute is cleared so StreamWriter can overwrite the file, which is then
        ' written back in the same Windows-1251 code page.
        System.IO.File.SetAttributes(Путь, IO.FileAttributes.Normal) 'снимаем атрибут файла только для чтения
        Dim sw As New System.IO.StreamWriter(Путь, False, encoding)
        For li = 1 To l
            sw.WriteLine(sLineArrayPanel(li))
        Next
        sw.Close()
    End Sub

    ''' <summary>
    ''' Drops the gauge line containing искомая_фраза and renumbers the gaugeNN lines that follow in
    ''' the same run, so gauge06 becomes gauge05 when gauge05 is removed.
    ''' </summary>
    Sub Удаление_гауги(ByVal Путь As String, ByVal искомая_фраза As String)

        Dim sLineArrayPanel(0 To System.IO.File.ReadAllLines(Путь, System.Text.Encoding.GetEncoding(1251)).Length) As String
        Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(1251)
        Dim MyFile As New System.IO.StreamReader(Путь, encoding)
        Dim li As Integer
        li = 1
        Dim jj As Integer
        jj = -1
        Dim block_str, lenchar As Integer
        block_str = 0
        lenchar = 2

        Do While MyFile.Peek <> -1
            sLineArrayPanel(li) = MyFile.ReadLine()
            If InStr(sLineArrayPanel(li), искомая_фраза) <> 0 Then
                ' With a two-digit number such as gauge05= the = sits at position 8, so lenchar is
                ' 2; gauge100= has a digit there and takes 3. Mid from position 6 then yields 5
                ' for gauge05, and li -= 1 drops the line.
                If Mid(sLineArrayPanel(li), 8, 1) = "=" Then lenchar = 2 Else lenchar = 3
                block_str = Mid(sLineArrayPanel(li), 6, lenchar)
                li -= 1
            End If
            ' The line before the removed one is handled first: a gauge line keeps its number
            ' (block_str - 1) and leaves jj at 0, while any non-gauge line resets block_str to 0
            ' and stops renumbering, so only the unbroken run of gauge lines is touched.
            If block_str <> 0 Then
                If sLineArrayPanel(li).StartsWith("gauge") Then
                    If Mid(sLineArrayPanel(li), 8, 1) = "=" Then lenchar = 2 Else lenchar = 3
                    ' Remove and Insert work at zero-based index 5, the first digit after gauge.
                    sLineArrayPanel(li) = sLineArrayPanel(li).Remove(5, lenchar)
                    Dim strPanel As String
                    If (block_str + jj) < 10 Then strPanel = "0" & LTrim(Str(block_str + jj)) Else strPanel = block_str + jj
                    sLineArrayPanel(li) = sLineArrayPanel(li).Insert(5, strPanel)
                    jj += 1
                Else
                    block_str = 0
                End If
            End If
            li += 1
        Loop

        MyFile.Close()
        Dim l As Integer = li - 1
        System.IO.File.SetAttributes(Путь, IO.FileAttributes.Normal) 'снимаем атрибут файла только для чтения
        Dim sw As New System.IO.StreamWriter(Путь, False, encoding)
        For li = 1 To l
            sw.WriteLine(sLineArrayPanel(li))
        Next
        sw.Close()
    End Sub

End Class

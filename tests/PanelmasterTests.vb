' Drives Panel_master's Form1 the way a user would, checking both what the form shows and what it
' writes to Panel.cfg files. xUnit builds a new instance of this class for each test, so each test
' gets its own scratch root and its own form, and Dispose removes both afterwards. The helpers
' look up controls by their designer names, pick list rows by the text in column 1, and read files
' back through Строки. Most tests follow the same order: Show, pick an aircraft, click buttons,
' then read the file.
Imports Xunit

''' <summary>
''' Panel_master's jobs, run through its Form1 as the program opens it: controls found by name, rows
''' selected and buttons clicked, on a scratch copy of the sample simulator.
''' </summary>
Public Class PanelmasterTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run in declaration order, so the scratch root and its appdata and TEMP
    ''' variables are in place before the form is built; the form's startup checks only run once a
    ''' test calls Show.
    ''' </summary>
    Private ReadOnly Корень As String = Симулятор.Установить()
    Private ReadOnly Форма As New Panel_master.Form1()

    Public Sub Dispose() Implements IDisposable.Dispose
        Форма.Dispose()
        ' Deletes the whole scratch tree, including appdata and Install, so nothing one test
        ' writes carries over to the next.
        IO.Directory.Delete(Корень, True)
    End Sub

    Private Function Элемент(Of T As Control)(ByVal Имя As String) As T
        ' Find searches nested containers as well, so controls inside GroupBox1 are found. If no
        ' control has that name, (0) throws, and CType throws if the control is of another type.
        Return CType(Форма.Controls.Find(Имя, True)(0), T)
    End Function

    Private Sub Нажать(ByVal Кнопка As String)
        Элемент(Of Button)(Кнопка).PerformClick()
    End Sub

    Private Function Самолеты() As ListView
        Return Элемент(Of ListView)("ListView1")
    End Function

    Private Function Панели() As ListView
        Return Элемент(Of ListView)("ListView2")
    End Function

    ''' <summary>The row of the aircraft; Mono puts a "/" in front of the names it lists.</summary>
    Private Function Строка_самолета(ByVal Самолет As String) As ListViewItem
        ' Single fails the test when the aircraft is missing or appears in more than one row.
        Return Самолеты().Items.Cast(Of ListViewItem)().Single(Function(r) r.SubItems(1).Text.TrimStart("/"c) = Самолет)
    End Function

    Private Sub Выбрать(ByVal Самолет As String)
        Строка_самолета(Самолет).Selected = True
    End Sub

    Private Function Названия_панелей() As String()
        ' Unlike the aircraft names, panel names are compared as listed, with no leading "/"
        ' stripped.
        Return Панели().Items.Cast(Of ListViewItem)().Select(Function(r) r.SubItems(1).Text).ToArray()
    End Function

    Private Function Cfg(ByVal Самолет As String) As String
        Return Корень & "/Simulator/SimObjects/Airplanes/" & Самолет & "/panel/Panel.cfg"
    End Function

    Private Function Следующая_строка(ByVal Самолет As String, ByVal Строка As String) As String
        Dim Все As String() = Строки(Cfg(Самолет))
        ' Only an exact whole-line match counts, and only the first one. If the line is missing,
        ' IndexOf gives -1 and the file's first line is returned. If the match is the file's last
        ' line, indexing past the end throws.
        Return Все(Array.IndexOf(Все, Строка) + 1)
    End Function

    ''' <summary>Opens the form, picks the aircraft, adds the indicator and saves.</summary>
    Private Sub Добавить(ByVal Самолет As String)
        Форма.Show()
        Выбрать(Самолет)
        Нажать("Button5")
        Нажать("Button1")
    End Sub

    ''' <summary>Opens the form on B737_800 and moves its indicator down Нажатий rows.</summary>
    Private Sub Переместить_вниз(ByVal Нажатий As Integer)
        Форма.Show()
        Выбрать("B737_800")
        Панели().Items(1).Selected = True
        ' Row 1 starts as the indicator, after Main Panel. Two clicks bring it to index 3, between
        ' Pedestal and FMC. Three clicks bring it to index 4, the end of the list.
        For N As Integer = 1 To Нажатий
            Нажать("Button4")
        Next
    End Sub

    ' A panel folder without Panel.cfg is not listed, whichever folders come before it.
    <Fact>
    Public Sub Запуск_перечисляет_самолеты_и_отмечает_установленный()
        ' Creates the sibling folders "panel.empty" and "panel.vfr". Only the .vfr folder gets a
        ' Panel.cfg, which is what makes the "C172 (vfr)" entry appear.
        Dim Папка As String = IO.Path.GetDirectoryName(Cfg("C172"))
        IO.Directory.CreateDirectory(Папка & ".empty")
        IO.Directory.CreateDirectory(Папка & ".vfr")
        IO.File.Copy(Cfg("C172"), Папка & ".vfr/Panel.cfg")
        Форма.Show()
        ' The names are sorted with ordinal comparison so the check does not depend on the order
        ' the form lists them in.
        Assert.Equal({"B737_800", "C172", "C172 (vfr)", "Learjet_45", "Tu-154B-2"}, Самолеты().Items.Cast(Of ListViewItem)().Select(Function(r) r.SubItems(1).Text.TrimStart("/"c)).OrderBy(Function(s) s, StringComparer.Ordinal))
        Assert.Equal("Установлен", Строка_самолета("B737_800").SubItems(2).Text)
        ' B737_800's sample Panel.cfg already carries the indicator, so its row starts marked
        ' installed, with image 0.
        Assert.Equal(0, Строка_самолета("B737_800").ImageIndex)
        Assert.Equal("", Строка_самолета("C172").SubItems(2).Text)
    End Sub

    <Theory>
    <InlineData("appdata/THROTTLEINDICATOR/throttlevariable.ini")>
    <InlineData("Simulator/SimObjects/Airplanes")>
    Public Sub Без_файлов_сообщает_и_закрывается(ByVal Недостающее As String)
        ' Removes either the ini file or the whole Airplanes folder. Either way, Show must raise
        ' exactly one message box, answered OK, and then dispose the form.
        If IO.File.Exists(Корень & "/" & Недостающее) Then IO.File.Delete(Корень & "/" & Недостающее) Else IO.Directory.Delete(Корень & "/" & Недостающее, True)
        Assert.Equal(1, Ответить(DialogResult.OK, Sub() Форма.Show()))
        Assert.True(Форма.IsDisposed)
    End Sub

    <Fact>
    Public Sub Переключатель_категории_перечисляет_вертолеты()
        Форма.Show()
        Элемент(Of RadioButton)("RadioHelicopter").Checked = True
        ' The Rotorcraft folder holds only Bell_206B; switching back lists the four airplanes,
        ' since no .vfr folder exists in this test.
        Assert.Equal("Bell_206B", Самолеты().Items(0).SubItems(1).Text.TrimStart("/"c))
        Assert.Equal(1, Самолеты().Items.Count)
        Элемент(Of RadioButton)("RadioAircraft").Checked = True
        Assert.Equal(4, Самолеты().Items.Count)
    End Sub

    <Fact>
    Public Sub Выбор_самолета_заполняет_разрыв_и_перечисляет_панели()
        Форма.Show()
        Выбрать("Learjet_45")
        ' Learjet_45's file has no Window02 line. Selecting the aircraft writes an empty Window02=
        ' into the file (checked below), and the list shows that gap as a blank name. Hotkeys
        ' follow row position: row 0 is Shift+1.
        Assert.Equal({"Main Panel", "Overhead", "", "Radio Stack"}, Названия_панелей())
        Assert.Equal({"Shift+1", "Shift+2", "Shift+3", "Shift+4"}, Панели().Items.Cast(Of ListViewItem)().Select(Function(r) r.SubItems(2).Text))
        Assert.Contains("Window02=", Строки(Cfg("Learjet_45")))
    End Sub

    <Theory>
    <InlineData("C172", "RadioWithoutreverse", False)>
    <InlineData("Tu-154B-2", "RadioPTu154b2FSX", False)>
    <InlineData("B737_800", "RadioDefault", True)>
    Public Sub Выбор_самолета_задает_тип_РУД_и_кнопки(ByVal Самолет As String, ByVal Тип As String, ByVal Установлен As Boolean)
        Форма.Show()
        Выбрать(Самолет)
        Assert.True(Элемент(Of RadioButton)(Тип).Checked)
        ' Add (Button5) is enabled only when the indicator is absent; removal (Button2) and
        ' GroupBox1 only when it is present.
        Assert.Equal(Not Установлен, Элемент(Of Button)("Button5").Enabled)
        Assert.Equal(Установлен, Элемент(Of Button)("Button2").Enabled)
        Assert.Equal(Установлен, Элемент(Of GroupBox)("GroupBox1").Enabled)
    End Sub

    ' Panel.cfg files over 1500 lines are read whole, here and on removal.
    <Fact>
    Public Sub Добавление_и_сохранение_пишут_Panel_cfg()
        ' The 1500 appended lines push the file past 1500 lines. Исходный is read before any
        ' change so the backup can be compared with it afterwards.
        IO.File.AppendAllLines(Cfg("C172"), Enumerable.Repeat("//", 1500), Win1251)
        Dim Исходный As String() = Строки(Cfg("C172"))
        Форма.Show()
        Выбрать("C172")
        Нажать("Button5")
        Assert.Equal({"Main Panel", "Индикатор РУД", "Radio Stack", "GPS", "Throttle Quadrant"}, Названия_панелей())
        Нажать("Button1")
        Assert.Equal({"[Window Titles]", "Window00=Main Panel", "Window01=Индикатор РУД", "Window02=Radio Stack", "Window03=GPS", "Window04=Throttle Quadrant",
                      "[Window00]", "[Window01]", "[Window02]", "[Window03]", "[Window04]", "[Vcockpit01]", "[Default View]"}, Окна(Cfg("C172")))
        ' The inserted section opens with the ident line, and sections after it are renumbered up
        ' by one.
        Assert.Equal("ident = 1028", Следующая_строка("C172", "[Window01]"))
        Assert.Contains("gauge00=THROTTLEINDICATOR!Withoutreverse,0,0,0,0", Строки(Cfg("C172")))
        ' Radio Stack's section, formerly [Window01], keeps its own size_mm line under its new
        ' number.
        Assert.Equal("size_mm=145,235", Следующая_строка("C172", "[Window02]"))
        ' The ontop gauge goes right after the cockpit's last gauge, taking the next number, 02.
        Assert.Equal("gauge02=THROTTLEINDICATOR!ontop,2,2,2,2", Следующая_строка("C172", "gauge01=Cessna172!Compass, 64,0,64,64"))
        ' The backup made on save holds the file exactly as it was before the save.
        Assert.Equal(Исходный, Строки(IO.Path.GetDirectoryName(Cfg("C172")) & "/Panel.throttlebackup.cfg"))
        Assert.Equal("Установлен", Строка_самолета("C172").SubItems(2).Text)
    End Sub

    ' Second to last: the end-of-list branch of добавление_панели would leave FMC's list line
    ' unnumbered, so this row takes the middle branch. Add pressed on another aircraft first
    ' leaves neither Save enabled nor an add for this one's save.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub Перемещение_и_сохранение_переносят_блок(ByVal Добавить_у_другого As Boolean)
        If Добавить_у_другого Then
            Форма.Show()
            Выбрать("C172")
            Нажать("Button5")
            Выбрать("B737_800")
            ' With the Add still pending on C172, switching to B737_800 leaves Save disabled.
            Assert.False(Элемент(Of Button)("Button1").Enabled)
        End If
        Переместить_вниз(2)
        Assert.Equal({"Main Panel", "Overhead", "Pedestal", "Индикатор РУД", "FMC"}, Названия_панелей())
        Нажать("Button1")
        Assert.Equal({"[Window Titles]", "Window00=Main Panel", "Window01=Overhead", "Window02=Pedestal", "Window03=Индикатор РУД", "Window04=FMC",
                      "[Window00]", "[Window01]", "[Window02]", "[Window03]", "[Window04]", "[Vcockpit01]", "[Default View]"}, Окна(Cfg("B737_800")))
        ' The sections move with their bodies: Overhead keeps 512,512 and FMC keeps 300,400 after
        ' the indicator block.
        Assert.Equal("size_mm=512,512", Следующая_строка("B737_800", "[Window01]"))
        Assert.Equal("ident = 1028", Следующая_строка("B737_800", "[Window03]"))
        Assert.Equal("size_mm=300,400", Следующая_строка("B737_800", "[Window04]"))
        ' B737_800 already had its ontop gauge at gauge01, so saving adds no second one.
        Assert.Single(Строки(Cfg("B737_800")), Function(s) s.Contains("!ontop"))
        Assert.Contains("gauge01=THROTTLEINDICATOR!ontop,2,2,2,2", Строки(Cfg("B737_800")))
    End Sub

    <Fact>
    Public Sub Удаление_убирает_панель_и_гаугу()
        ' As on save, the oversized file must still be read to its end for the removal to find the
        ' block.
        IO.File.AppendAllLines(Cfg("B737_800"), Enumerable.Repeat("//", 1500), Win1251)
        Форма.Show()
        Выбрать("B737_800")
        Нажать("Button2")
        Assert.Equal({"[Window Titles]", "Window00=Main Panel", "Window01=Overhead", "Window02=Pedestal", "Window03=FMC",
                      "[Window00]", "[Window01]", "[Window02]", "[Window03]", "[Vcockpit01]", "[Default View]"}, Окна(Cfg("B737_800")))
        Assert.DoesNotContain(Строки(Cfg("B737_800")), Function(s) s.Contains("THROTTLEINDICATOR"))
        ' Removing the ontop gauge01 renumbers the compass, which followed it, from gauge02 down
        ' to gauge01.
        Assert.Equal("gauge01=B737!VC_Compass, 64,0,64,64", Следующая_строка("B737_800", "gauge00=B737!VC_Clock, 0,0,64,64"))
        Assert.Equal("", Строка_самолета("B737_800").SubItems(2).Text)
    End Sub

    ' With one panel the indicator added at index 1 can rise no higher.
    <Fact>
    Public Sub Вверх_у_единственной_панели_не_двигает_индикатор()
        Записать_cfg(Cfg("C172"), {"P0"}, 1)
        Форма.Show()
        Выбрать("C172")
        Нажать("Button5")
        Нажать("Button3")
        ' The indicator stays at index 1 because index 0 is the only row it could swap with, and
        ' that swap is not made.
        Assert.Equal({"P0", "Индикатор РУД"}, Названия_панелей())
    End Sub

    <Fact>
    Public Sub Перемещение_в_конец_списка_ставит_блок_последним()
        Переместить_вниз(3)
        Нажать("Button1")
        Assert.Equal({"[Window Titles]", "Window00=Main Panel", "Window01=Overhead", "Window02=Pedestal", "Window03=FMC", "Window04=Индикатор РУД",
                      "[Window00]", "[Window01]", "[Window02]", "[Window03]", "[Window04]", "[Vcockpit01]", "[Default View]"}, Окна(Cfg("B737_800")))
        Assert.Equal("size_mm=300,400", Следующая_строка("B737_800", "[Window03]"))
        ' At the end of the list the indicator block is written after FMC's section, as Window04.
        Assert.Equal("ident = 1028", Следующая_строка("B737_800", "[Window04]"))
    End Sub

    <Fact>
    Public Sub Добавление_к_пяти_окнам_ставит_панель_последней()
        Записать_cfg(Cfg("C172"), {"P0", "P1", "P2", "P3", "P4"}, 1)
        Добавить("C172")
        ' With five windows listed, the new panel is numbered Window05 and its section follows
        ' [Window04].
        Assert.Equal({"[Window Titles]", "Window00=P0", "Window01=P1", "Window02=P2", "Window03=P3", "Window04=P4", "Window05=Индикатор РУД",
                      "[Window00]", "[Window01]", "[Window02]", "[Window03]", "[Window04]", "[Window05]", "[Vcockpit01]", "[Default View]"}, Окна(Cfg("C172")))
        Assert.Equal("ident = 1028", Следующая_строка("C172", "[Window05]"))
    End Sub

    ' Blank lines between gauges are closed first, and numbers past 99 are read whole.
    <Theory>
    <InlineData(2, 2)>
    <InlineData(101, 0)>
    Public Sub Гауга_ontop_встает_за_последней_гаугой(ByVal Гауг As Integer, ByVal Пустых As Integer)
        Записать_cfg(Cfg("C172"), {"P0"}, Гауг, Пустых)
        Добавить("C172")
        Dim Все As String() = Строки(Cfg("C172"))
        ' All the gauge lines are checked by their position after the cockpit header, so any blank
        ' line left among them fails the test.
        Dim Кабина As Integer = Array.IndexOf(Все, "[Vcockpit01]")
        For N As Integer = 0 To Гауг - 1
            ' With Гауг=2 and Пустых=2, the file has two blank lines after gauge00; they must be
            ' gone, with gauge01 right behind gauge00. With Гауг=101, gauge100 is written with
            ' three digits, and the ontop gauge becomes gauge101.
            Assert.Equal("gauge" & N.ToString("00") & "=X!G" & N & ", 0,0,1,1", Все(Кабина + 1 + N))
        Next
        Assert.Equal("gauge" & Гауг.ToString("00") & "=THROTTLEINDICATOR!ontop,2,2,2,2", Все(Кабина + 1 + Гауг))
    End Sub

    ' Sections with no blank line between them keep every header; gauges that end the file send
    ' the ontop gauge to [Window00].
    <Theory>
    <InlineData(False, "gauge01=X!G1, 0,0,1,1", "gauge02")>
    <InlineData(True, "gauge00=X!P0, 0,0,1,1", "gauge01")>
    Public Sub Добавление_сохраняет_заголовки_за_гаугами(ByVal Кабина_в_конце As Boolean, ByVal Последняя As String, ByVal Номер As String)
        Записать_cfg(Cfg("C172"), {"P0"}, 2)
        Dim Исходный As String() = Строки(Cfg("C172"))
        ' True drops the final blank line and [Default View], so the cockpit gauges end the file.
        ' False removes every blank line, so each section header directly follows the previous
        ' gauge.
        IO.File.WriteAllLines(Cfg("C172"), If(Кабина_в_конце, Исходный.Take(Исходный.Length - 2), Исходный.Where(Function(s) s <> "")), Win1251)
        Добавить("C172")
        Assert.Equal({"[Window Titles]", "Window00=P0", "Window01=Индикатор РУД", "[Window00]", "[Window01]", "[Vcockpit01]"}.Concat(If(Кабина_в_конце, {}, {"[Default View]"})), Окна(Cfg("C172")))
        ' When the cockpit ends the file, the ontop gauge lands in [Window00] as gauge01.
        ' Otherwise it follows gauge01 in the cockpit as gauge02.
        Assert.Equal(Номер & "=THROTTLEINDICATOR!ontop,2,2,2,2", Следующая_строка("C172", Последняя))
    End Sub

    <Fact>
    Public Sub Удаление_гауги_с_трехзначным_номером_сдвигает_следующие()
        Записать_cfg(Cfg("C172"), {"P0"}, 102, Ontop:=100)
        Форма.Show()
        Выбрать("C172")
        Нажать("Button2")
        ' The file was written with gauge100 as the ontop gauge. After removal, G101 moves up to
        ' number 100, and the blank line before [Default View] comes right after it.
        Assert.Equal("gauge100=X!G101, 0,0,1,1", Следующая_строка("C172", "gauge99=X!G99, 0,0,1,1"))
        Assert.Equal("", Следующая_строка("C172", "gauge100=X!G101, 0,0,1,1"))
    End Sub

    <Theory>
    <InlineData("Tu-154B-2", "[Window00]", "gauge01=Tu154!KUS, 200,100,90,90", "gauge02")>
    <InlineData("Learjet_45", "[VCockpit01]", "gauge00=Lear45!VC_Clock, 0,0,64,64", "gauge01")>
    Public Sub Гауга_ontop_встает_в_кабину_самолета(ByVal Самолет As String, ByVal Секция As String, ByVal Последняя As String, ByVal Номер As String)
        Добавить(Самолет)
        Dim Все As String() = Строки(Cfg(Самолет))
        Assert.Equal(Номер & "=THROTTLEINDICATOR!ontop,2,2,2,2", Следующая_строка(Самолет, Последняя))
        ' LastIndexOf finds the section's final header, which must come before the gauge that the
        ' ontop gauge follows; Learjet_45 spells its cockpit header as [VCockpit01].
        Assert.True(Array.LastIndexOf(Все, Секция) < Array.IndexOf(Все, Последняя))
        Assert.Single(Все, Function(s) s.Contains("!ontop"))
    End Sub
End Class

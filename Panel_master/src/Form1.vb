Imports System.IO

''' <summary>
''' Form1 drives the whole tool. Form1_Load reads the simulator root, and список_самолетов fills
''' ListView1 with every aircraft panel folder. Selecting a row loads that folder's window list into
''' ListView2 through создание_списка, and the buttons add, move or remove the "Индикатор РУД" row.
''' Every Panel.cfg edit follows one pattern: read all lines in code page 1251 into an array with
''' a slot for each line, indexed from 1, rewrite slots in place (sometimes with embedded line
''' breaks), then overwrite the file. All helpers work on путь_к_panel, so a row must be selected
''' first.
''' </summary>
Partial Public Class Form1

    'мои переменные
    Dim Crewfolder As String = Environment.GetEnvironmentVariable("appdata") & "\THROTTLEINDICATOR"
    ''' <summary>
    ''' Read from record 2 of throttlevariable.ini. "SimObjects\..." is appended with no separator,
    ''' so the stored value must already end with a backslash for airplanepath to be a valid folder.
    ''' </summary>
    Dim simroot As String
    Dim номер_seatbelts As Integer = 3 'по умолчанию
    ''' <summary>
    ''' The category folder being listed, Airplanes or Rotorcraft under simroot.
    ''' RadioAircraft_CheckedChanged switches it, and Выбор_самолета compares it to force the
    ''' no-reverse preset for rotorcraft.
    ''' </summary>
    Dim airplanepath As String
    Dim Путь(500) As String
    ''' <summary>
    ''' Set when a row is selected. Удаление_панели, добавление_панели, Удаление_гауги and the other
    ''' file helpers all read and rewrite Panel.cfg inside this folder.
    ''' </summary>
    Dim путь_к_panel As String 'к файлу panel.cfg в папке выделенного самолета
    ''' <summary>
    ''' True only between pressing the add button and saving or selecting a row. While it is set,
    ''' Кнопка_Сохранить takes the add path (new panel plus the ontop gauge) instead of the
    ''' reposition path.
    ''' </summary>
    Dim Добавить_Экипаж As Boolean 'отмечаем этой переменной, чтобы понять куда сохранять файл
    ''' <summary>
    ''' создание_списка fills it with the number of WindowNN list lines, and Кнопка_Сохранить later
    ''' overwrites it with the last ListView2 index. добавление_панели compares the target number
    ''' with it to choose its end-of-list branch.
    ''' </summary>
    Dim количество_панелей As Integer
    ''' <summary>
    ''' Forces добавление_панели into its end-of-list branch. Кнопка_Сохранить sets it just before
    ''' the call and clears it right after.
    ''' </summary>
    Dim обе_панели_внизу As Boolean 'для случая, когда нужно ставить сразу 2 гауги под 1 панелью
    ''' <summary>
    ''' Stays False until Form1_Load has read simroot. CheckedChanged events raised earlier, when
    ''' the designer sets RadioAircraft.Checked while building the form, therefore do not rebuild
    ''' the list from an empty root.
    ''' </summary>
    Dim файл_свободен As Boolean 'нужна для отключения случайных срабатываний

    ''' <summary>
    ''' Without the ini file there is no simroot, so the form closes instead of listing anything.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If File.Exists(Crewfolder & "\throttlevariable.ini") Then 'Файл индикатора РУД в наличии. Продолжаем работу программы.
            ' Uses Random-mode VB file I/O on file number 1, and FileGet reads record 2 into
            ' simroot. The file must be closed before Button6_Click opens number 1 again.
            FileOpen(1, Crewfolder & "\throttlevariable.ini", OpenMode.Random)
            FileGet(1, simroot, 2)
            FileClose(1)
            ' Starts in the Airplanes folder to match RadioAircraft, which the designer checks by
            ' default.
            airplanepath = simroot & "SimObjects\Airplanes\"
            файл_свободен = True
            список_самолетов()
        Else 'файл индикатора РУД отсутствует, экпишки в нокауте
            MsgBox("Не найдены необходимые файлы. Дальнейшая работа невозможна. Попробуйте переустановить приложение. Программа будет закрыта.")
            Me.Close()
        End If
    End Sub
    '---------------------------------------------
    'выбираем самолет из списка и смотрим его панели итд
    Private Sub Выбор_самолета(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' ListView1 has MultiSelect off, so SelectedIndices holds at most one index. When nothing
        ' is selected, only the highlighting at the end runs.
        If ListView1.SelectedIndices.Count > 0 Then
            Dim I As Integer = ListView1.SelectedIndices(0) 'индекс выделенного элемента
            Label3.Text = ListView1.Items(I).SubItems(1).Text

            ' Picks the throttle-type preset from the displayed name. InStr returns the match
            ' position, and Or on those integers is nonzero as soon as any name matches: "C172"
            ' found at position 1 gives 1, so True. Every row in the Rotorcraft category gets the
            ' no-reverse preset. The user can still change the radio before saving.
            If InStr(ListView1.Items(I).SubItems(1).Text, "Maule") Or InStr(ListView1.Items(I).SubItems(1).Text, "Douglas_DC3") Or InStr(ListView1.Items(I).SubItems(1).Text, "Beech_King") Or InStr(ListView1.Items(I).SubItems(1).Text, "beech_baron") Or InStr(ListView1.Items(I).SubItems(1).Text, "C172") Or InStr(ListView1.Items(I).SubItems(1).Text, "C208B") Or InStr(ListView1.Items(I).SubItems(1).Text, "DeHavilland_Beaver") Or InStr(ListView1.Items(I).SubItems(1).Text, "Extra300") Or InStr(ListView1.Items(I).SubItems(1).Text, "Grumman_Goose") Or InStr(ListView1.Items(I).SubItems(1).Text, "Mooney_Bravo") Or InStr(ListView1.Items(I).SubItems(1).Text, "P51_Racer") Or InStr(ListView1.Items(I).SubItems(1).Text, "Piper_J3Cub") Or airplanepath = simroot & "SimObjects\Rotorcraft\" Then
                RadioWithoutreverse.Checked = True
            ElseIf InStr(ListView1.Items(I).SubItems(1).Text, "FA-18") Then
                RadioFA18.Checked = True
            ElseIf InStr(ListView1.Items(I).SubItems(1).Text, "PMDG") Then
                RadioPMDG.Checked = True
            ElseIf InStr(ListView1.Items(I).SubItems(1).Text, "Tu-154B-2") Then
                RadioPTu154b2FSX.Checked = True
            Else
                RadioDefault.Checked = True
            End If

            путь_к_panel = Путь(I) 'запоминаем путь к самолету
            создание_списка(путь_к_panel) 'выводим список панелей выбранного самолета
            ' ListView2 now shows the file as it is, so an add or move not yet saved is dropped.
            Добавить_Экипаж = False
            Button1.Enabled = False

            ' The third column reads "Установлен" only when список_самолетов found the ontop gauge
            ' in this Panel.cfg. In that case moving and removing are enabled and adding is not;
            ' otherwise it is the reverse.
            If ListView1.Items(I).SubItems(2).Text = "Установлен" Then
                GroupBox1.Enabled = True
                Button2.Enabled = True 'делаем кнопку удался экип доступной
                Button5.Enabled = False
            Else
                GroupBox1.Enabled = False
                Button2.Enabled = False
                Button5.Enabled = True
            End If
        End If
        выделяем_наши_пункты()
    End Sub
    '--------------------------------
    'Ниже идут процедурки, относящиеся к добвлению/удалению/перемещению экипажа

    'Кнопка добавления Индикатора_РУД
    Private Sub Кнопка_Добавить_Индикатор(sender As Object, e As EventArgs) Handles Button5.Click
        'для начала раздвигаем и запоминаем строки во listview2
        Dim масссив(50) As String
        ' This is the last ListView2 index, not the row count. The temporary array has 51 slots,
        ' so the shift below needs fewer than 50 rows.
        Dim _count As Integer = ListView2.Items.Count - 1 'количество панелей в listview2
        Dim i, J, К As Integer
        ' With at most four rows (last index below 4) the new row goes to index 1: row 0 stays and
        ' every later row moves down one. Example: A, B, C (last index 2) become A, "Индикатор
        ' РУД", B, C.
        If _count < 4 Then
            For i = 0 To _count
                If i < 1 Then
                    масссив(i) = ListView2.Items(i).SubItems(1).Text
                Else
                    масссив(i + 1) = ListView2.Items(i).SubItems(1).Text
                End If
            Next
            масссив(1) = "Индикатор РУД"
        Else
            ' With five or more rows, indexes 0 to 4 stay and the rest move down one, leaving slot
            ' 5 for the new row. Example: seven rows A to G become A to E, "Индикатор РУД", F, G.
            For J = 0 To _count
                If J < 5 Then
                    масссив(J) = ListView2.Items(J).SubItems(1).Text
                Else
                    масссив(J + 1) = ListView2.Items(J).SubItems(1).Text
                End If
            Next
            масссив(5) = "Индикатор РУД"
        End If

        'а теперь и заполним listview2
        While ListView2.Items.Count <> 0
            ' ListView2 is emptied item by item before it is refilled from the array, so row
            ' numbers and shortcut texts are rebuilt for the new positions.
            ListView2.Items(0).Remove()
        End While

        ' The loop runs one past the old last index to take in the inserted row. Shift+N is
        ' written only for the first nine rows (N from 1 to 9); later rows get no third column.
        For К = 0 To _count + 1
            ListView2.Items.Add(CStr(К))
            ListView2.Items(К).SubItems.Add(масссив(К))
            If К < 9 Then
                ListView2.Items(К).SubItems.Add("Shift+" & CStr(К + 1))
            End If
        Next
        выделяем_наши_пункты()
        ставим_курсор_на_пункт("Индикатор РУД")
        ' Only ListView2 has changed so far; Panel.cfg is untouched until Save is pressed. The
        ' flag set below tells Save to add rather than move.
        Button1.Enabled = True
        GroupBox1.Enabled = True
        Button5.Enabled = False ' отключаем кнопку
        Добавить_Экипаж = True 'сообщ сохранению: добавить экипаж
    End Sub
    '--------------------------------
    'Кнопка удаления Индикатора_РУД
    Private Sub Кнопка_Удалить_ИндикаторРУД(sender As Object, e As EventArgs) Handles Button2.Click
        ' Copies the panel names out, then rebuilds ListView2 without any "Индикатор РУД" row,
        ' numbering the remaining rows consecutively from 0.
        Dim масссив(50) As String
        Dim _count As Integer = ListView2.Items.Count - 1 'количество панелей в listview2
        Dim i, j, посл_панель_без_экип As Integer
        For i = 0 To _count
            масссив(i) = ListView2.Items(i).SubItems(1).Text
        Next

        While ListView2.Items.Count <> 0
            ListView2.Items(0).Remove()
        End While
        посл_панель_без_экип = 0
        For j = 0 To _count
            If масссив(j) = "Индикатор РУД" Then Continue For
            ' посл_панель_без_экип counts only the kept rows, so it serves as both the new row
            ' number and the ListView2 index being filled.
            ListView2.Items.Add(CStr(посл_панель_без_экип))
            ListView2.Items(посл_панель_без_экип).SubItems.Add(масссив(j))
            If посл_панель_без_экип < 9 Then
                ListView2.Items(посл_панель_без_экип).SubItems.Add("Shift+" & CStr(посл_панель_без_экип + 1))
            End If
            посл_панель_без_экип = посл_панель_без_экип + 1
        Next

        Удаление_панели("Индикатор РУД", "gauge00=THROTTLEINDICATOR!Default,0,0,0,0", 8)
        Удаление_панели("Индикатор РУД", "gauge00=THROTTLEINDICATOR!Withoutreverse,0,0,0,0", 8)
        Удаление_панели("Индикатор РУД", "gauge00=THROTTLEINDICATOR!FA18,0,0,0,0", 8)
        Удаление_панели("Индикатор РУД", "gauge00=THROTTLEINDICATOR!PMDG,0,0,0,0", 8)
        Удаление_панели("Индикатор РУД", "gauge00=THROTTLEINDICATOR!PTu154b2FSX,0,0,0,0", 8)
        Удаление_гауги("THROTTLEINDICATOR!ontop,2,2,2,2")

        список_самолетов() 'обновляем список самолетов и его состояние
        ' Removal rewrites Panel.cfg at once, without Save. The first Удаление_панели call drops
        ' the "=Индикатор РУД" list line and renumbers the list. Only the call whose gauge line
        ' matches the installed variant removes the 8-line block; the others write the file back
        ' as read. Удаление_гауги then drops the ontop gauge. список_самолетов rebuilds ListView1
        ' and the selection is lost, so all action buttons stay off until a row is picked again.
        Button2.Enabled = False
        GroupBox1.Enabled = False
        Button5.Enabled = False
    End Sub
    '--------------------------------
    'кнопка перемещения панели вверх по списку листвью2
    Private Sub Кнопка_вверх(sender As Object, e As EventArgs) Handles Button3.Click
        ' J starts at 2 and ends as the last selected index; if nothing is selected it stays 2.
        Dim I, J As Integer
        Dim Temp As String
        J = 2
        For I = 0 To ListView2.Items.Count - 1
            If ListView2.SelectedIndices.Contains(I) Then 'индекс выделенного элемента
                J = I
            End If
        Next

        ' Keeping J at 2 or more means row 0 is never swapped, so the indicator can rise no higher
        ' than index 1. Example: the indicator at index 1 and selected gives J = 1, which is
        ' raised to 2. Row 2 is not the indicator, so the branch below only reselects it.
        If J < 2 Then
            J = 2
        End If
        ' Only the name column is swapped. The number and Shift+N columns stay with the position,
        ' so they describe the new order without a rebuild. If the chosen row is not the
        ' indicator, or lies past the end of a two-row list, nothing moves and the indicator row is
        ' selected so the next click acts on it.
        If J < ListView2.Items.Count AndAlso ListView2.Items(J).SubItems(1).Text = "Индикатор РУД" Then
            Temp = ListView2.Items(J - 1).SubItems(1).Text
            ListView2.Items(J - 1).SubItems(1).Text = ListView2.Items(J).SubItems(1).Text
            ListView2.Items(J).SubItems(1).Text = Temp
            выделяем_наши_пункты()
            ListView2.Focus()
            ' The selection follows the indicator so that repeated clicks keep moving it.
            ListView2.Items(J).Selected = False
            ListView2.Items(J - 1).Selected = True
        Else
            ставим_курсор_на_пункт("Индикатор РУД")
        End If
        ' Save is enabled even when nothing moved. With Добавить_Экипаж False it will take the
        ' reposition path.
        Button1.Enabled = True 'делаем кнопку Сохранить кликабельной
    End Sub
    '---------------------------------------
    'кнопка перемещения панели вниз листа Индикатора_РУД
    Private Sub Кнопка_вниз(sender As Object, e As EventArgs) Handles Button4.Click
        Dim I, J As Integer
        Dim Temp As String
        J = 2
        For I = 0 To ListView2.Items.Count - 1
            If ListView2.SelectedIndices.Contains(I) Then 'индекс выделенного элемента
                J = I
            End If
        Next
        ' Capping J at Count − 2 keeps J + 1 inside the list. If the indicator is already last and
        ' selected, J drops to the row above, which is not the indicator, so nothing moves.
        If J > ListView2.Items.Count - 2 Then
            J = ListView2.Items.Count - 2
        End If
        ' Same name-only swap as Кнопка_вверх, one row down, with the selection following the
        ' indicator.
        If ListView2.Items(J).SubItems(1).Text = "Индикатор РУД" Then
            Temp = ListView2.Items(J + 1).SubItems(1).Text
            ListView2.Items(J + 1).SubItems(1).Text = ListView2.Items(J).SubItems(1).Text
            ListView2.Items(J).SubItems(1).Text = Temp
            выделяем_наши_пункты()
            ListView2.Focus()
            ListView2.Items(J).Selected = False
            ListView2.Items(J + 1).Selected = True
        Else
            ставим_курсор_на_пункт("Индикатор РУД")
        End If
        Button1.Enabled = True 'делаем кнопку сохраниеть кликабельной

    End Sub
    '--------------------------------------
    'Кнопка сохранения экипажа
    Private Sub Кнопка_Сохранить(sender As Object, e As EventArgs) Handles Button1.Click
        ' Save turns the ListView2 order into Panel.cfg edits. On add it counts rows, closes blank
        ' lines between gauges, inserts the block at the indicator's index, then adds the ontop
        ' gauge. On reposition it removes the block wherever it is and inserts it again at the new
        ' index; the gauge stays.
        Dim номер_панели_Индикатор As Integer
        Dim Vcocpit_или_Win00 As String
        Dim I As Integer
        Dim J As Integer

        ' The backup is made once per folder and never overwritten, so it holds Panel.cfg as it
        ' was at the first save. That is already after any placeholder lines
        ' Ищем_разрыв_в_списке_окон added on selection.
        If Not File.Exists(путь_к_panel & "\Panel.throttlebackup.cfg") Then
            File.Copy(путь_к_panel & "\Panel.cfg", путь_к_panel & "\Panel.throttlebackup.cfg", True)
        End If

        If Добавить_Экипаж Then 'добавляем
            ' After this loop номер_панели_Индикатор is the indicator's index and
            ' количество_панелей is the last index. Panel.cfg does not have the indicator yet, so
            ' that last index equals the number of list lines in the file.
            For I = 0 To ListView2.Items.Count - 1  'ищем номер ИндикатораРУД
                If ListView2.Items(I).SubItems(1).Text = "Индикатор РУД" Then номер_панели_Индикатор = I
                количество_панелей = I
            Next
            Удаление_мешающих_пустых_строк()
            Удаление_мешающих_пустых_строк()
            ' Each of the two cleanup passes above closes one blank line per gap between
            ' consecutively numbered gauges. The inserting helpers end a gauge run at the first
            ' other line, so a blank line between gauges would stop them early. The flag is set
            ' only when the indicator is the last row: with four rows and the indicator at 3, 3 >
            ' 3 − 1.
            If номер_панели_Индикатор > количество_панелей - 1 Then обе_панели_внизу = True 'устаноались две панели, если встаем в последний
            ' Each throttle type writes the same 8-line block (header plus seven lines) except for
            ' the size_mm height and the gauge name. Its last line must stay identical to the
            ' string passed to Удаление_панели, or the block can no longer be found and removed.
            If RadioWithoutreverse.Checked Then
                добавление_панели(номер_панели_Индикатор, "Индикатор РУД", "ident = 1028" & vbNewLine & "size_mm=80,190" & vbNewLine & "Visible = 1" & vbNewLine & "window_size=0.06,0.26" & vbNewLine & "window_pos=0.93,0.13" & vbNewLine & "alpha_blend=0.6" & vbNewLine & "gauge00=THROTTLEINDICATOR!Withoutreverse,0,0,0,0")
            ElseIf RadioFA18.Checked Then
                добавление_панели(номер_панели_Индикатор, "Индикатор РУД", "ident = 1028" & vbNewLine & "size_mm=80,190" & vbNewLine & "Visible = 1" & vbNewLine & "window_size=0.06,0.26" & vbNewLine & "window_pos=0.93,0.13" & vbNewLine & "alpha_blend=0.6" & vbNewLine & "gauge00=THROTTLEINDICATOR!FA18,0,0,0,0")
            ElseIf RadioPMDG.Checked Then
                добавление_панели(номер_панели_Индикатор, "Индикатор РУД", "ident = 1028" & vbNewLine & "size_mm=80,240" & vbNewLine & "Visible = 1" & vbNewLine & "window_size=0.06,0.26" & vbNewLine & "window_pos=0.93,0.13" & vbNewLine & "alpha_blend=0.6" & vbNewLine & "gauge00=THROTTLEINDICATOR!PMDG,0,0,0,0")
            ElseIf RadioPTu154b2FSX.Checked Then
                добавление_панели(номер_панели_Индикатор, "Индикатор РУД", "ident = 1028" & vbNewLine & "size_mm=80,250" & vbNewLine & "Visible = 1" & vbNewLine & "window_size=0.06,0.26" & vbNewLine & "window_pos=0.93,0.13" & vbNewLine & "alpha_blend=0.6" & vbNewLine & "gauge00=THROTTLEINDICATOR!PTu154b2FSX,0,0,0,0")
            Else
                добавление_панели(номер_панели_Индикатор, "Индикатор РУД", "ident = 1028" & vbNewLine & "size_mm=80,220" & vbNewLine & "Visible = 1" & vbNewLine & "window_size=0.06,0.26" & vbNewLine & "window_pos=0.93,0.13" & vbNewLine & "alpha_blend=0.6" & vbNewLine & "gauge00=THROTTLEINDICATOR!Default,0,0,0,0")
            End If
            обе_панели_внизу = False
            ' The ontop gauge goes into [Vcockpit01], or into [Window00] when the folder path
            ' contains "Tu-154B-2". добавление_гауги also accepts the [VCockpit01] spelling and
            ' falls back to [Window00].
            Vcocpit_или_Win00 = "[Vcockpit01]"
            If InStr(путь_к_panel, "Tu-154B-2") Then Vcocpit_или_Win00 = "[Window00]"
            добавление_гауги(Vcocpit_или_Win00, "THROTTLEINDICATOR!ontop,2,2,2,2")
            список_самолетов()
            ' After список_самолетов the row shows "Установлен". Clearing the flag makes a later
            ' Save on this aircraft take the reposition path.
            Button1.Enabled = False 'делаем кнопку Сохранить некликабельной
            Добавить_Экипаж = False
        Else 'или удаляем
            Удаление_панели("Индикатор РУД", "gauge00=THROTTLEINDICATOR!Default,0,0,0,0", 8)
            Удаление_панели("Индикатор РУД", "gauge00=THROTTLEINDICATOR!Withoutreverse,0,0,0,0", 8)
            Удаление_панели("Индикатор РУД", "gauge00=THROTTLEINDICATOR!FA18,0,0,0,0", 8)
            Удаление_панели("Индикатор РУД", "gauge00=THROTTLEINDICATOR!PMDG,0,0,0,0", 8)
            Удаление_панели("Индикатор РУД", "gauge00=THROTTLEINDICATOR!PTu154b2FSX,0,0,0,0", 8)
            'теперь возращаем индикатор РУД
            For J = 0 To ListView2.Items.Count - 1  'ищем номер Экипаж
                ' In the reposition path the five calls above have already removed the block,
                ' whatever its variant. This loop finds the indicator's current row.
                If ListView2.Items(J).SubItems(1).Text = "Индикатор РУД" Then номер_панели_Индикатор = J
                количество_панелей = J
            Next
            ' As on add, the end-of-list branch is used only when the indicator is the last row:
            ' that branch does not renumber the list lines after it, so a row above the last must
            ' take the middle branch.
            If номер_панели_Индикатор > количество_панелей - 1 Then обе_панели_внизу = True 'устаноались две панели, если встаем в последний
            If RadioWithoutreverse.Checked Then
                добавление_панели(номер_панели_Индикатор, "Индикатор РУД", "ident = 1028" & vbNewLine & "size_mm=80,190" & vbNewLine & "Visible = 1" & vbNewLine & "window_size=0.06,0.26" & vbNewLine & "window_pos=0.93,0.13" & vbNewLine & "alpha_blend=0.6" & vbNewLine & "gauge00=THROTTLEINDICATOR!Withoutreverse,0,0,0,0")
            ElseIf RadioFA18.Checked Then
                добавление_панели(номер_панели_Индикатор, "Индикатор РУД", "ident = 1028" & vbNewLine & "size_mm=80,190" & vbNewLine & "Visible = 1" & vbNewLine & "window_size=0.06,0.26" & vbNewLine & "window_pos=0.93,0.13" & vbNewLine & "alpha_blend=0.6" & vbNewLine & "gauge00=THROTTLEINDICATOR!FA18,0,0,0,0")
            ElseIf RadioPMDG.Checked Then
                добавление_панели(номер_панели_Индикатор, "Индикатор РУД", "ident = 1028" & vbNewLine & "size_mm=80,240" & vbNewLine & "Visible = 1" & vbNewLine & "window_size=0.06,0.26" & vbNewLine & "window_pos=0.93,0.13" & vbNewLine & "alpha_blend=0.6" & vbNewLine & "gauge00=THROTTLEINDICATOR!PMDG,0,0,0,0")
            ElseIf RadioPTu154b2FSX.Checked Then
                добавление_панели(номер_панели_Индикатор, "Индикатор РУД", "ident = 1028" & vbNewLine & "size_mm=80,250" & vbNewLine & "Visible = 1" & vbNewLine & "window_size=0.06,0.26" & vbNewLine & "window_pos=0.93,0.13" & vbNewLine & "alpha_blend=0.6" & vbNewLine & "gauge00=THROTTLEINDICATOR!PTu154b2FSX,0,0,0,0")
            Else
                добавление_панели(номер_панели_Индикатор, "Индикатор РУД", "ident = 1028" & vbNewLine & "size_mm=80,220" & vbNewLine & "Visible = 1" & vbNewLine & "window_size=0.06,0.26" & vbNewLine & "window_pos=0.93,0.13" & vbNewLine & "alpha_blend=0.6" & vbNewLine & "gauge00=THROTTLEINDICATOR!Default,0,0,0,0")
            End If
            обе_панели_внизу = False
            ' This path neither removes nor re-adds the ontop gauge, so it keeps its number in the
            ' cockpit section.
            Button1.Enabled = False 'делаем кнопку Сохранить некликабельной
        End If
    End Sub

    '-------------------------------------------
    'Общие процедуры
    'процедура заполнения listview самолетами
    'делаем новый список
    Sub список_самолетов()
        ' номер_в_списке counts the rows added so far. It is both the ListView1 index and the Путь
        ' slot; the visible number is номер_в_списке + 1.
        Dim номер_в_списке As Integer = 0
        Dim Стринг As String
        Dim Лин_стринг As String
        Dim Файл_бегунок As IO.StreamReader
        Dim есть_индикатор_РУД As Boolean
        ' If the category folder is missing, the form closes, as in Form1_Load.
        If IO.Directory.Exists(airplanepath) Then
            Dim Директ() As String = IO.Directory.GetDirectories(airplanepath) 'находим самолеты в папке
            While ListView1.Items.Count <> 0 'перед заполнением очищаем его
                ListView1.Items(0).Remove()
            End While
            For Each Самолет In Директ
                ' Aircraft folders whose path contains any of these four names are never listed.
                If InStr(Самолет, "BOB") Or InStr(Самолет, "DG808S") Or InStr(Самолет, "DH_Dash8_100") Or InStr(Самолет, "PA28_180") Then Continue For
                Dim Директ_самолета As String() = IO.Directory.GetDirectories(Самолет) 'Получаем массив из пути самолета
                For Each s2 In Директ_самолета ' проверяем самолет на наличие кокпит панели в наличие, номер в списке пункт №...
                    ' Starts at 1 for each panel folder, so a folder without Panel.cfg stays at 1.
                    Dim количество_строк_в_Panel_CFG As Integer = 1
                    ' Folders whose path contains "Panel_" are skipped. Of the rest, only those
                    ' containing "Panel", "panel" or "PANEL" are examined, so a panel folder named
                    ' any other way is not listed. The test runs on the full path, not only the
                    ' folder name.
                    If InStr(s2, "Panel_") = 0 Then ' пропускаем вьюпоинты, вроде virtual cockpit 2d спереди или по бокам. Включаем только 2D Pit
                        If InStr(s2, "Panel") Or InStr(s2, "panel") Or InStr(s2, "PANEL") Then 'И да, если без панелей или в названии нет выражения Panel, то ловим. Например, Olympus Crewchief
                            If IO.File.Exists(s2 & "\Panel.cfg") Then
                                Файл_бегунок = New IO.StreamReader(s2 & "\Panel.cfg")
                                While Файл_бегунок.Peek() <> -1
                                    Лин_стринг = Файл_бегунок.ReadLine()
                                    ' Any line containing the ontop gauge marks the aircraft as
                                    ' equipped; the marker is found anywhere in a line, commented
                                    ' lines included.
                                    If InStr(Лин_стринг, "THROTTLEINDICATOR!ontop") Then есть_индикатор_РУД = True
                                    количество_строк_в_Panel_CFG = количество_строк_в_Panel_CFG + 1
                                End While
                                Файл_бегунок.Close()
                            End If
                            ' The counter starts at 1, so more than 4 means at least four lines
                            ' were read; near-empty Panel.cfg files are not listed.
                            If количество_строк_в_Panel_CFG > 4 Then    'пропускаем пустые файлы Panel.cfg
                                ListView1.Items.Add(CStr(номер_в_списке + 1))
                                ' Folders named like "panel.xxx" are shown with their suffix. Mid
                                ' from Len(Самолет) + 8 skips the backslash and the six characters
                                ' "Panel.", so "...\C172\panel.vfr" becomes "C172 (vfr)". The
                                ' aircraft name is the part of the path after airplanepath.
                                If InStr(s2, "Panel.") Or InStr(s2, "panel.") <> 0 Then
                                    Стринг = Mid(Самолет, Len(airplanepath) + 1) + " (" + Mid(s2, Len(Самолет) + 8) + ")" 'удаляем путь на SimObjects и оставляем рабочую часть
                                Else
                                    Стринг = Mid(Самолет, Len(airplanepath) + 1)
                                End If
                                Путь(номер_в_списке) = s2 'запоминаем пути к первоначальным панелям
                                ListView1.Items(номер_в_списке).SubItems.Add(Стринг) ' заносим название в колонку ВС
                                If есть_индикатор_РУД Then 'пишем что установлен в третью колонку
                                    ' Image 0 is the only image loaded into ImageList1 by the
                                    ' designer.
                                    ListView1.Items(номер_в_списке).ImageIndex = 0 ' добавляем иконку на ред панель
                                    ListView1.Items(номер_в_списке).SubItems.Add("Установлен")
                                    есть_индикатор_РУД = False
                                Else
                                    ListView1.Items(номер_в_списке).SubItems.Add("")
                                End If
                                номер_в_списке = номер_в_списке + 1
                            End If
                        End If
                    End If
                Next s2
            Next Самолет
        Else
            MsgBox("Не найдены необходимые файлы. Дальнейшая работа невозможна. Попробуйте переустановить приложение. Программа будет закрыта.")
            Me.Close()
        End If
    End Sub
    '--------------------------------------------------
    'общая процедура чтения первоначального листвью1
    Sub создание_списка(путь_к_panel As String)
        Ищем_разрыв_в_списке_окон()
        количество_панелей = 0
        ' Ищем_разрыв_в_списке_окон runs first, so the list read below already contains its
        ' placeholder lines. As a result, every selection rewrites Panel.cfg even when nothing
        ' else changes.
        While ListView2.Items.Count <> 0
            ListView2.Items(0).Remove()
        End While
        Dim Win1251 As System.Text.Encoding = System.Text.Encoding.GetEncoding(1251)
        Dim Partline As String
        Dim file_reader As System.IO.StreamReader 'создаем "читателя"
        ' Read with code page 1251 like every other helper, so the Cyrillic panel names this form
        ' writes are read back as written.
        file_reader = New System.IO.StreamReader(путь_к_panel & "\Panel.cfg", Win1251) 'открываем строку как чтение
        While file_reader.Peek() <> -1 'проверяем на наличие знака прекращения (-1)
            Partline = file_reader.ReadLine() 'считываем строку, если знака пререания нет
            ' A list line is "WindowNN=name", with an upper- or lowercase W and a digit as the 8th
            ' character (the second digit of NN). Section headers start with "[" and are not
            ' matched.
            If (Partline.StartsWith("Window") Or Partline.StartsWith("window")) AndAlso Char.IsDigit(GetChar(Partline, 8)) Then
                ListView2.Items.Add(CStr(количество_панелей))
                Dim splited() As String = Partline.Split("/")
                ' Text after a "/" is dropped, then Mid from 10 skips "WindowNN=": "Window01=Radio
                ' // x" gives "Radio ". ListView2 numbers rows by their order in the file, not by
                ' NN.
                ListView2.Items(количество_панелей).SubItems.Add(Mid(splited(0), 10))
                If количество_панелей < 9 Then
                    ListView2.Items(количество_панелей).SubItems.Add("Shift+" & CStr(количество_панелей + 1))
                End If
                количество_панелей = количество_панелей + 1
            End If
        End While
        file_reader.Close()
    End Sub
    '---------------------------------------------------------------
    'Общая процедура выделения всех строк списка ИндикатораРУД.
    Sub выделяем_наши_пункты()
        ' Indicator rows are shown white, bold, size 10, and every other row is reset to black,
        ' regular, size 9. Calling this after any reorder therefore clears the old highlight.
        Dim всего_окон As Integer
        For всего_окон = 0 To ListView2.Items.Count - 1
            If ListView2.Items(всего_окон).SubItems(1).Text = "Индикатор РУД" Then
                ListView2.Items(всего_окон).ForeColor = System.Drawing.Color.White
                ListView2.Items(всего_окон).Font = New System.Drawing.Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
            Else
                ListView2.Items(всего_окон).ForeColor = Color.Black
                ListView2.Items(всего_окон).Font = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
            End If
        Next
    End Sub
    '---------------------------------------------
    'Общая процедура выбора пункта СПИСОК ПАНЕЛЕЙ без щелчка мышкой
    Sub ставим_курсор_на_пункт(пункт As String)
        ' Selects every row whose name equals пункт and deselects the rest, taking focus first so
        ' the selection shows. ListView2 allows several selected rows, and the move buttons act on
        ' the last selected one.
        ListView2.Focus()
        Dim всего_окон As Integer
        For всего_окон = 0 To ListView2.Items.Count - 1
            If ListView2.Items(всего_окон).SubItems(1).Text = пункт Then
                ListView2.Items(всего_окон).Selected = True
            Else
                ListView2.Items(всего_окон).Selected = False
            End If
        Next
    End Sub
    '-------------------------------------------------
    'ниже идет общая процедура удаления панели по представленным строкам.

    Sub Удаление_панели(название_панели As String, последняя_строка_блока As String, строк_в_блоке As Integer)
        ' Removes one panel in a single pass over Panel.cfg. It drops the "=название_панели" list
        ' line and renumbers later list lines down by one. It removes the строк_в_блоке lines
        ' ending with последняя_строка_блока and lowers every later [WindowNN] header by one. A
        ' line is dropped by stepping строка back so the next read overwrites its slot.
        Dim WindowN(IO.File.ReadAllLines(путь_к_panel & "\Panel.cfg", System.Text.Encoding.GetEncoding(1251)).Length) As String
        Dim строка As Integer
        Dim Найденный_блок_панели As Boolean
        Dim file_reader As System.IO.StreamReader 'создаем "читателя"
        Dim Win1251 As System.Text.Encoding = System.Text.Encoding.GetEncoding(1251)
        Dim Файл_без_удаляемого_блока As System.IO.StreamWriter 'новый файл писатель ниже без блока Индикатора РУД
        Dim Номер_под_панели As Integer 'номер_под_панели
        Dim пробел_под_номер_выше As Integer
        Dim Пробел_под_номер_панели As String
        file_reader = New System.IO.StreamReader(путь_к_panel & "\Panel.cfg", Win1251) 'открываем строку как чтение
        строка = 1
        пробел_под_номер_выше = -1
        Номер_под_панели = 0
        While file_reader.Peek() <> -1 'проверяем на наличие знака прекращения (-1)
            WindowN(строка) = file_reader.ReadLine() 'считываем строку и запоминаем ее
            ' The list line is found by "=name", and NN is read from characters 7 and 8. Stepping
            ' back one makes the next read overwrite that line.
            If InStr(WindowN(строка), "=" & название_панели) <> 0 Then 'находим номер нашей панели, при обнаружении блока индикатора РУД
                Номер_под_панели = CInt(Mid(WindowN(строка), 7, 2))
                строка = строка - 1
            End If
            ' Right after the step back this tests the line above. With пробел_под_номер_выше
            ' starting at −1, that line is rewritten with NN − 1, its own number, and each later
            ' list line gets the next number. Example: Window00=A, Window01=Индикатор РУД,
            ' Window02=B, Window03=C become Window00=A, Window01=B, Window02=C. The count is right
            ' only when the line above is the previous list line. A panel numbered 00 leaves
            ' Номер_под_панели at 0, so nothing is renumbered.
            If Номер_под_панели <> 0 Then
                If (WindowN(строка).StartsWith("Window") Or WindowN(строка).StartsWith("window")) AndAlso Char.IsDigit(GetChar(WindowN(строка), 8)) Then
                    WindowN(строка) = WindowN(строка).Remove(6, 2)

                    ' Numbers below 10 get a leading zero. Str puts a space before positive
                    ' numbers and LTrim removes it: Str(5) gives " 5", which becomes "05". Larger
                    ' numbers are assigned directly and converted to text.
                    If Номер_под_панели + пробел_под_номер_выше < 10 Then
                        Пробел_под_номер_панели = "0" & LTrim(Str(Номер_под_панели + пробел_под_номер_выше))
                    Else
                        Пробел_под_номер_панели = Номер_под_панели + пробел_под_номер_выше
                    End If
                    WindowN(строка) = WindowN(строка).Insert(6, Пробел_под_номер_панели)
                    пробел_под_номер_выше = пробел_под_номер_выше + 1
                End If
            End If
            ' This is an exact whole-line match, so a difference in spacing or case in the file
            ' makes the block unfindable. Stepping back строк_в_блоке slots lets the following
            ' reads overwrite this line and the seven above it. With 8, that is the header plus
            ' the seven content lines добавление_панели writes.
            If WindowN(строка) = последняя_строка_блока Then
                строка = строка - строк_в_блоке
                Найденный_блок_панели = True
                пробел_под_номер_выше = 0
            End If
            If Найденный_блок_панели Then
                ' After the block, every header starting with "[Window" has its two digits
                ' (characters 8 and 9) lowered by one, so [Window05] becomes [Window04] and
                ' section numbers stay consecutive. This relies on two-digit numbers.
                If WindowN(строка).StartsWith("[Window") Then
                    Номер_под_панели = CInt(Mid(WindowN(строка), 8, 2))
                    WindowN(строка) = WindowN(строка).Remove(7, 2)
                    If Номер_под_панели - 1 < 10 Then
                        Пробел_под_номер_панели = "0" & LTrim(Str(Номер_под_панели - 1))
                    Else
                        Пробел_под_номер_панели = Номер_под_панели - 1
                    End If
                    WindowN(строка) = WindowN(строка).Insert(7, Пробел_под_номер_панели)
                    пробел_под_номер_выше = пробел_под_номер_выше + 1
                End If
            End If

            строка = строка + 1
        End While
        file_reader.Close()
        ' When the loop ends, строка is one past the last stored line.
        Dim конец_файла As Integer = строка - 1
        ' Any read-only attribute is cleared so the StreamWriter can overwrite the file. The file
        ' is written back in 1251, and False means overwrite rather than append.
        IO.File.SetAttributes(путь_к_panel & "\Panel.cfg", IO.FileAttributes.Normal)
        Файл_без_удаляемого_блока = New System.IO.StreamWriter(путь_к_panel & "\Panel.cfg", False, Win1251)
        For строка = 1 To конец_файла
            Файл_без_удаляемого_блока.WriteLine(WindowN(строка))
        Next
        Файл_без_удаляемого_блока.Close()
    End Sub

    '--------------------------------------------------
    'Процедура добавления панели с учетом исходного файла

    Sub добавление_панели(номер_панели As Integer, название As String, содержимое_блока As String)
        ' Inserts a list line "WindowNN=название" and a "[WindowNN]" section with
        ' содержимое_блока, where NN = номер_панели, and shifts later numbers up by one. At the
        ' end of the list the new items follow panel NN − 1; otherwise they go in front of the
        ' current panel NN, which becomes NN + 1. Inserted text sits in one array slot with
        ' embedded line breaks and becomes separate lines only when written.
        Dim WindowN(IO.File.ReadAllLines(путь_к_panel & "\Panel.cfg", System.Text.Encoding.GetEncoding(1251)).Length) As String
        Dim file_reader As System.IO.StreamReader 'создаем "читателя"
        Dim Win1251 As System.Text.Encoding = System.Text.Encoding.GetEncoding(1251)
        Dim Файл_с_добавляемым_блоком As System.IO.StreamWriter 'новый файл писатель ниже без блока Индикатора РУД
        Dim строка As Integer
        Dim пробел_под_номер_панелей As Integer
        Dim пробел_под_номер_панели As String
        Dim Номер_под_панели As String
        Dim Найден_номер, Первая_буква_W, найденный_блок_панели As Boolean
        file_reader = New System.IO.StreamReader(путь_к_panel & "\Panel.cfg", Win1251) 'открываем строку как чтение
        строка = 1
        пробел_под_номер_панелей = 2
        ' Two-digit form of the target number: 3 becomes "03".
        If номер_панели < 10 Then
            Номер_под_панели = "0" & LTrim(Str(номер_панели))
        Else
            Номер_под_панели = номер_панели
        End If
        'панель в конце списка или в середине выполняем по-разному
        If обе_панели_внизу Or номер_панели = количество_панелей Then
            Dim пробел_под_номер_панелей_с_номерами_выше As String
            ' This is NN of the panel the new one follows; for номер_панели = 4 it is "03".
            If номер_панели - 1 < 10 Then
                пробел_под_номер_панелей_с_номерами_выше = "0" & LTrim(Str(номер_панели - 1))
            Else
                пробел_под_номер_панелей_с_номерами_выше = номер_панели - 1
            End If
            While file_reader.Peek() <> -1 'проверяем на наличие знака прекращения (-1)
                WindowN(строка) = file_reader.ReadLine() 'считываем строку и запоминаем ее
                ' The new list line is appended after the Window(NN−1) list line, and its trailing
                ' break adds an empty line after it when written.
                If WindowN(строка).StartsWith("Window" & пробел_под_номер_панелей_с_номерами_выше) Or WindowN(строка).StartsWith("window" & пробел_под_номер_панелей_с_номерами_выше) Then WindowN(строка) = WindowN(строка) & vbNewLine & "Window" & Номер_под_панели & "=" & название & vbNewLine  'вставляем в список панелей новую панель
                ' Inside [Window(NN−1)] the first gauge00 line opens the gauge run. Gauge lines
                ' pass and // lines are skipped.
                If WindowN(строка).StartsWith("[Window" & пробел_под_номер_панелей_с_номерами_выше & "]") Then Первая_буква_W = True 'нашли первую букву W
                If Первая_буква_W And WindowN(строка).StartsWith("gauge00") Then найденный_блок_панели = True 'нашли первую gauge00
                If найденный_блок_панели Then 'нашли Гауги в окне куда добавляем
                    If WindowN(строка).StartsWith("gauge") Then
                    ElseIf WindowN(строка).StartsWith("//") Then  'пропускаем комментированные строки при поиске гаугей
                    Else
                        ' In front of the first line after that run that is neither a gauge nor a
                        ' comment go three line breaks, the new header and the block, so the new
                        ' section follows the last gauge of the previous window.
                        WindowN(строка) = vbNewLine & vbNewLine & vbNewLine & "[Window" & Номер_под_панели & "]" & vbNewLine & содержимое_блока & vbNewLine & WindowN(строка) 'добаляем после последней строки блока панели новую строку
                        найденный_блок_панели = False 'чтобы не добавить строку еще раз
                        Первая_буква_W = False 'обнуляем для перестраховки
                        Найден_номер = True
                    End If
                End If
                If Найден_номер Then ' и увеличиваем значение следующих окон на +1
                    If WindowN(строка).StartsWith("[Window") Then
                        ' Every later header gets +1: Mid gives text and + 1 makes it numeric, so
                        ' "[Window04]" gives "04" + 1 = 5, written "05". The replaced slot begins
                        ' with a line break, so the new header itself is not renumbered.
                        Dim номер_существующего_окна As String = Mid(WindowN(строка), 8, 2) + 1
                        WindowN(строка) = WindowN(строка).Remove(7, 2)
                        If номер_существующего_окна < 10 Then номер_существующего_окна = "0" & LTrim(Str(номер_существующего_окна))
                        WindowN(строка) = WindowN(строка).Insert(7, номер_существующего_окна)
                    End If
                End If
                строка = строка + 1
            End While
            file_reader.Close()
        Else
            Dim пробел_под_номер_панелей_с_номерами_ниже As String
            ' NN + 1 in two digits; the test is < 9 because the number being formatted is
            ' номер_панели + 1.
            If номер_панели < 9 Then
                пробел_под_номер_панелей_с_номерами_ниже = "0" & LTrim(Str(номер_панели + 1))
            Else
                пробел_под_номер_панелей_с_номерами_ниже = номер_панели + 1
            End If
            Dim номер_существующего_окна As String
            While file_reader.Peek() <> -1 'проверяем на наличие знака прекращения (-1)
                WindowN(строка) = file_reader.ReadLine() 'считываем строку и запоминаем ее
                ' The existing list line NN becomes NN + 1, and the new line is put in front of it
                ' in the same slot. Example with номер_панели 1: Window00=A, Window01=B,
                ' Window02=C become Window00=A, Window01=название, Window02=B, Window03=C.
                If WindowN(строка).StartsWith("Window" & Номер_под_панели) Or WindowN(строка).StartsWith("window" & Номер_под_панели) Then
                    WindowN(строка) = WindowN(строка).Remove(6, 2)
                    WindowN(строка) = WindowN(строка).Insert(6, пробел_под_номер_панелей_с_номерами_ниже)
                    WindowN(строка) = "Window" & Номер_под_панели & "=" & название & vbNewLine & WindowN(строка) 'вставляем в список панелей новую панель
                    Найден_номер = True 'чтобы тока увеличнеи ее после экип и позже
                End If
                If Найден_номер Then ' и увеличиваем значение следующих окон на +1
                    If (WindowN(строка).StartsWith("Window") Or WindowN(строка).StartsWith("window")) AndAlso Char.IsDigit(GetChar(WindowN(строка), 8)) Then
                        ' The slot just edited now starts with the new WindowNN line and is
                        ' skipped. Later list lines get номер_панели + 2, + 3 and so on from the
                        ' counter that starts at 2.
                        If WindowN(строка).StartsWith("Window" & Номер_под_панели) Then 'ищем число выше нашего по порядку
                        Else
                            WindowN(строка) = WindowN(строка).Remove(6, 2)
                            If номер_панели + пробел_под_номер_панелей < 10 Then
                                пробел_под_номер_панели = "0" & LTrim(Str(номер_панели + пробел_под_номер_панелей))
                            Else
                                пробел_под_номер_панели = номер_панели + пробел_под_номер_панелей
                            End If
                            WindowN(строка) = WindowN(строка).Insert(6, пробел_под_номер_панели)
                            пробел_под_номер_панелей = пробел_под_номер_панелей + 1
                        End If
                    End If
                End If
                ' [Window Titles] also starts with "[Window" but has no number, so it is left
                ' alone here.
                If WindowN(строка).StartsWith("[Window Titles]") Then 'mod для лото
                Else
                    If WindowN(строка).StartsWith("[Window") Then
                        If Not найденный_блок_панели Then
                            ' The new section goes in front of the first header that is numbered
                            ' above NN + 1 (that header also gets +1) or is exactly [WindowNN]
                            ' (renumbered to NN + 1). A header numbered exactly NN + 1 matches
                            ' neither. The Mid text is compared numerically.
                            If Mid(WindowN(строка), 8, 2) > номер_панели + 1 Then 'ищем Найденный_номер выше
                                номер_существующего_окна = Mid(WindowN(строка), 8, 2) + 1
                                If номер_существующего_окна < 10 Then номер_существующего_окна = "0" & LTrim(Str(номер_существующего_окна))
                                WindowN(строка) = WindowN(строка).Remove(7, 2)
                                WindowN(строка) = WindowN(строка).Insert(7, номер_существующего_окна)
                                WindowN(строка) = "[Window" & Номер_под_панели & "]" & vbNewLine & содержимое_блока & vbNewLine & vbNewLine & vbNewLine & WindowN(строка)  'вставляем новую панель первой, так как здесь находим окно выше
                                найденный_блок_панели = True
                            ElseIf WindowN(строка).StartsWith("[Window" & Номер_под_панели & "]") Then
                                WindowN(строка) = WindowN(строка).Remove(7, 2)
                                WindowN(строка) = WindowN(строка).Insert(7, пробел_под_номер_панелей_с_номерами_ниже)
                                WindowN(строка) = "[Window" & Номер_под_панели & "]" & vbNewLine & содержимое_блока & vbNewLine & vbNewLine & vbNewLine & WindowN(строка)  'вставляем новую панель
                                найденный_блок_панели = True
                            End If
                        End If
                    End If
                End If
                If найденный_блок_панели Then 'увеличиваем на 1 все последующие номера
                    If WindowN(строка).StartsWith("[Window") Then
                        ' Once the section is in, later headers get +1. The slot that starts with
                        ' the new header was handled on the same pass and is skipped.
                        If WindowN(строка).StartsWith("[Window" & Номер_под_панели) Then 'нашу строку не трогаем
                        Else
                            номер_существующего_окна = Mid(WindowN(строка), 8, 2) + 1
                            WindowN(строка) = WindowN(строка).Remove(7, 2)
                            If номер_существующего_окна < 10 Then номер_существующего_окна = "0" & LTrim(Str(номер_существующего_окна))
                            WindowN(строка) = WindowN(строка).Insert(7, номер_существующего_окна)
                        End If
                    End If
                End If
                строка = строка + 1
            End While
            file_reader.Close()
        End If
        Dim конец_файла As Integer = строка - 1
        ' Written back the same way as in Удаление_панели: attributes cleared, 1251, overwrite.
        IO.File.SetAttributes(путь_к_panel & "\Panel.cfg", IO.FileAttributes.Normal)
        Файл_с_добавляемым_блоком = New System.IO.StreamWriter(путь_к_panel & "\Panel.cfg", False, Win1251)
        For строка = 1 To конец_файла
            Файл_с_добавляемым_блоком.WriteLine(WindowN(строка))
        Next
        Файл_с_добавляемым_блоком.Close()
    End Sub
    '-----------------------------------------------
    'процедура удаления гаугей из функции!
    Sub Удаление_гауги(искомая_фраза As String)
        ' Removes the gauge line containing искомая_фраза and renumbers the gauges after it in the
        ' same run down by one. Gauge numbers may have two or three digits.
        Dim WindowN(IO.File.ReadAllLines(путь_к_panel & "\Panel.cfg", System.Text.Encoding.GetEncoding(1251)).Length) As String
        Dim строка As Integer
        Dim file_reader As System.IO.StreamReader 'создаем "читателя"
        Dim Win1251 As System.Text.Encoding = System.Text.Encoding.GetEncoding(1251)
        Dim Файл_без_удаляемого_блока As System.IO.StreamWriter
        Dim Номер_гауги As Integer 'номер_под_панели
        Dim Пробел_под_номер_гауги As String
        Dim пробел_под_номера_выше As Integer
        Dim ширина_номера_гауги As Integer
        строка = 1
        пробел_под_номера_выше = -1
        Номер_гауги = 0
        ширина_номера_гауги = 2
        file_reader = New System.IO.StreamReader(путь_к_panel & "\Panel.cfg", Win1251) 'открываем строку как чтение
        While file_reader.Peek() <> -1 'проверяем на наличие знака прекращения (-1)
            WindowN(строка) = file_reader.ReadLine() 'считываем строку и запоминаем ее
            ' "gaugeNN=" has "=" at position 8 and "gaugeNNN=" does not; the number is read from
            ' position 6 with the matching width. Stepping back drops this line.
            If InStr(WindowN(строка), искомая_фраза) <> 0 Then 'находим номер нашей панели, при обнаружении блока индикатора РУД
                If Mid(WindowN(строка), 8, 1) = "=" Then ширина_номера_гауги = 2 Else ширина_номера_гауги = 3 'проверка если номер следующей гауги >=100, то ширина этого числа=3.
                Номер_гауги = CInt(Mid(WindowN(строка), 6, ширина_номера_гауги))
                строка = строка - 1
            End If
            If Номер_гауги <> 0 Then
                ' Uses the same step-back rule as Удаление_панели: starting from −1, the gauge
                ' above keeps its number and each later gauge gets the next one. Example:
                ' gauge05=X, gauge06=ontop, gauge07=Y become gauge05=X, gauge06=Y. The first
                ' non-gauge line sets Номер_гауги to 0 and stops this. If the line above the
                ' removed gauge is not a gauge, that happens at once and later numbers stay.
                If WindowN(строка).StartsWith("gauge") Then
                    If Mid(WindowN(строка), 8, 1) = "=" Then ширина_номера_гауги = 2 Else ширина_номера_гауги = 3 'проверка если номер следующей гауги >=100, то ширина этого числа=3.
                    ' Remove and Insert at index 5 replace exactly the digits after "gauge".
                    WindowN(строка) = WindowN(строка).Remove(5, ширина_номера_гауги)

                    If Номер_гауги + пробел_под_номера_выше < 10 Then
                        Пробел_под_номер_гауги = "0" & LTrim(Str(Номер_гауги + пробел_под_номера_выше))
                    Else
                        Пробел_под_номер_гауги = Номер_гауги + пробел_под_номера_выше
                    End If
                    WindowN(строка) = WindowN(строка).Insert(5, Пробел_под_номер_гауги)
                    пробел_под_номера_выше = пробел_под_номера_выше + 1
                Else : Номер_гауги = 0
                End If
            End If
            строка = строка + 1
        End While
        file_reader.Close()
        Dim конец_файла As Integer = строка - 1
        IO.File.SetAttributes(путь_к_panel & "\Panel.cfg", IO.FileAttributes.Normal)
        Файл_без_удаляемого_блока = New System.IO.StreamWriter(путь_к_panel & "\Panel.cfg", False, Win1251)
        For строка = 1 To конец_файла
            Файл_без_удаляемого_блока.WriteLine(WindowN(строка))
        Next
        Файл_без_удаляемого_блока.Close()
    End Sub

    '---------------------------------------------
    '---------------------------------------------
    'Удаление мешающих пустых строк
    Sub Удаление_мешающих_пустых_строк()
        ' Removes blank lines between consecutively numbered gauges, so the helpers that look for
        ' the end of a gauge run do not stop at them.
        Dim WindowN(IO.File.ReadAllLines(путь_к_panel & "\Panel.cfg", System.Text.Encoding.GetEncoding(1251)).Length) As String
        Dim строка As Integer
        Dim file_reader As System.IO.StreamReader 'создаем "читателя"
        Dim Win1251 As System.Text.Encoding = System.Text.Encoding.GetEncoding(1251)
        Dim Файл_без_удаляемого_блока As System.IO.StreamWriter
        Dim входной_номер_гауги As Integer 'номер_под_панели
        строка = 1
        входной_номер_гауги = 0
        file_reader = New System.IO.StreamReader(путь_к_panel & "\Panel.cfg", Win1251) 'открываем строку как чтение
        While file_reader.Peek() <> -1 'проверяем на наличие знака прекращения (-1)
            WindowN(строка) = file_reader.ReadLine() 'считываем строку и запоминаем ее
            ' A section header sets the remembered number to 500, so the first gauge of a section
            ' never counts as the successor of the previous section's last gauge.
            If WindowN(строка).StartsWith("[") Then входной_номер_гауги = 500
            If WindowN(строка).StartsWith("gauge") Then
                ' When the slot above is empty and this gauge's number is one more than the last,
                ' the gauge overwrites that slot. Only the slot directly above is reused, so each
                ' pass closes one blank line per gap. Example: gauge02, blank, blank, gauge03
                ' needs two passes. A merged gauge does not update the remembered number.
                If Len(WindowN(строка - 1)) = 0 And CDbl(Mid(WindowN(строка), 6, 2)) = входной_номер_гауги + 1 Then
                    WindowN(строка - 1) = WindowN(строка)
                    строка = строка - 1
                Else
                    входной_номер_гауги = Mid(WindowN(строка), 6, 2)
                End If
            End If
            строка = строка + 1
        End While
        file_reader.Close()
        Dim конец_файла As Integer = строка - 1
        IO.File.SetAttributes(путь_к_panel & "\Panel.cfg", IO.FileAttributes.Normal)
        Файл_без_удаляемого_блока = New System.IO.StreamWriter(путь_к_panel & "\Panel.cfg", False, Win1251)
        For строка = 1 To конец_файла
            Файл_без_удаляемого_блока.WriteLine(WindowN(строка))
        Next
        Файл_без_удаляемого_блока.Close()
    End Sub

    '--------------------------------------------
    'Ищем разрыв с пропуском номера окна

    Sub Ищем_разрыв_в_списке_окон()
        ' Fills a one-number gap in the WindowNN list with an empty placeholder before ListView2
        ' is built from the list.
        Dim WindowN(IO.File.ReadAllLines(путь_к_panel & "\Panel.cfg", System.Text.Encoding.GetEncoding(1251)).Length) As String
        Dim строка As Integer
        Dim file_reader As System.IO.StreamReader 'создаем "читателя"
        Dim Win1251 As System.Text.Encoding = System.Text.Encoding.GetEncoding(1251)
        Dim Файл_с_добавляемым_блоком As System.IO.StreamWriter
        Dim пробел_под_номер_панелей As Integer
        Dim пробел_под_номер_панели As String
        строка = 1
        пробел_под_номер_панелей = 0
        file_reader = New System.IO.StreamReader(путь_к_panel & "\Panel.cfg", Win1251) 'открываем строку как чтение
        While file_reader.Peek() <> -1 'проверяем на наличие знака прекращения (-1)
            WindowN(строка) = file_reader.ReadLine() 'считываем строку и запоминаем ее
            If (WindowN(строка).StartsWith("Window") Or WindowN(строка).StartsWith("window")) AndAlso Char.IsDigit(GetChar(WindowN(строка), 8)) Then
                ' Compares each list number with the tracker. Example: Window01 followed by
                ' Window03 gives 3 − 1 = 2, so "Window02=" is put in front and the tracker becomes
                ' 3. Wider gaps are not filled. The tracker starts at 0, so a list starting at
                ' Window02 gets "Window01=".
                If Mid(WindowN(строка), 7, 2) - пробел_под_номер_панелей = 2 Then
                    If пробел_под_номер_панелей + 1 < 10 Then
                        пробел_под_номер_панели = "0" & LTrim(Str(пробел_под_номер_панелей + 1))
                    Else
                        пробел_под_номер_панели = пробел_под_номер_панелей + 1
                    End If
                    ' The placeholder appears in ListView2 as a panel with an empty name.
                    WindowN(строка) = "Window" & пробел_под_номер_панели & "=" & vbNewLine & WindowN(строка)
                    пробел_под_номер_панелей = Mid(WindowN(строка), 7, 2) + 1
                Else : пробел_под_номер_панелей = Mid(WindowN(строка), 7, 2)
                End If
            End If
            строка = строка + 1
        End While
        file_reader.Close()
        Dim конец_файла As Integer = строка - 1
        IO.File.SetAttributes(путь_к_panel & "\Panel.cfg", IO.FileAttributes.Normal)
        Файл_с_добавляемым_блоком = New System.IO.StreamWriter(путь_к_panel & "\Panel.cfg", False, Win1251)
        For строка = 1 To конец_файла
            Файл_с_добавляемым_блоком.WriteLine(WindowN(строка))
        Next
        Файл_с_добавляемым_блоком.Close()
    End Sub

    '-----------------------------------------------
    'процедура добавления гаугей в функцию!
    Sub добавление_гауги(Vcocpit_или_Win00 As String, добавляемая_строка As String)
        ' Adds "gaugeNN=добавляемая_строка" after the last gauge of the cockpit section. That
        ' section is the first whose header starts with Vcocpit_или_Win00 or "[VCockpit01]". If no
        ' insertion happened there, a second pass over the rewritten file tries [Window00].
        Dim WindowN(IO.File.ReadAllLines(путь_к_panel & "\Panel.cfg", System.Text.Encoding.GetEncoding(1251)).Length) As String
        Dim строка As Integer
        Dim Найденный_блок_панели, Найденный_блок_панели_Win00 As Boolean
        Dim file_reader As System.IO.StreamReader 'создаем "читателя"
        Dim Win1251 As System.Text.Encoding = System.Text.Encoding.GetEncoding(1251)
        Dim Файл_с_добавляемым_блоком As System.IO.StreamWriter
        Dim номер_нижней_гауги As Integer 'номер_под_панели
        Dim ширина_номера_гауги As Integer
        Dim Найденный_блок_гаугей_ниже As Boolean
        строка = 1
        номер_нижней_гауги = 0
        ширина_номера_гауги = 2
        file_reader = New System.IO.StreamReader(путь_к_panel & "\Panel.cfg", Win1251) 'открываем строку как чтение
        While file_reader.Peek() <> -1 'проверяем на наличие знака прекращения (-1)
            WindowN(строка) = file_reader.ReadLine() 'считываем строку и запоминаем ее
            If WindowN(строка).StartsWith(Vcocpit_или_Win00) Or WindowN(строка).StartsWith("[VCockpit01]") Then Найденный_блок_панели = True
            If Найденный_блок_панели Then
                ' The run begins at the first "gauge0" line inside the section. Later gauges keep
                ' updating номер_нижней_гауги, and // lines are skipped.
                If WindowN(строка).StartsWith("gauge0") Then Найденный_блок_панели_Win00 = True
            End If
            If Найденный_блок_панели_Win00 Then
                If WindowN(строка).StartsWith("gauge") Then
                    номер_нижней_гауги = CInt(Mid(WindowN(строка), 6, ширина_номера_гауги))
                    ' After gauge99 the read width grows to 3, so gauge100 and above are parsed
                    ' whole.
                    If номер_нижней_гауги = 99 Then ширина_номера_гауги = 3
                ElseIf WindowN(строка).StartsWith("//") Then  'пропускаем комментированные строки при поиске гаугей
                Else
                    'ниже выбираем двух-, или трех- значный номер гаужи, теперь номер их- 99
                    Dim входной_номер_гауги As String
                    ' The new gauge, numbered one past the last, and a line break go in front of
                    ' the first other line. Example: a last gauge of gauge07 gives "gauge08=…".
                    If номер_нижней_гауги + 1 < 10 Then
                        входной_номер_гауги = "0" & LTrim(Str(номер_нижней_гауги + 1))
                    Else
                        входной_номер_гауги = номер_нижней_гауги + 1
                    End If
                    WindowN(строка) = "gauge" & входной_номер_гауги & "=" & добавляемая_строка & vbNewLine & WindowN(строка)
                    'вставляем нашу строку с номером гауги на единицу больше, чем позиция последней в блоке панели
                    Найденный_блок_панели_Win00 = False
                    Найденный_блок_панели = False
                    Найденный_блок_гаугей_ниже = True
                End If
            End If

            строка = строка + 1
        End While
        'вставляем добаляемую строку в [vcockpit01]/[window00]/[window01] экран
        file_reader.Close()
        Dim конец_файла As Integer = строка - 1
        IO.File.SetAttributes(путь_к_panel & "\Panel.cfg", IO.FileAttributes.Normal)
        Файл_с_добавляемым_блоком = New System.IO.StreamWriter(путь_к_panel & "\Panel.cfg", False, Win1251)
        For строка = 1 To конец_файла
            Файл_с_добавляемым_блоком.WriteLine(WindowN(строка))
        Next
        Файл_с_добавляемым_блоком.Close()
        ' Insertion happens only on a line after the gauges. A run that reaches the end of the
        ' file, or a missing section, therefore leads to the [Window00] pass, which starts with
        ' both section flags cleared.
        If Not Найденный_блок_гаугей_ниже Then 'Если не нашли блок гаугей ниже, то заходим в блок[Window00]
            Dim ПодчитанныйФайл_WIN00 As IO.StreamReader
            ПодчитанныйФайл_WIN00 = New System.IO.StreamReader(путь_к_panel & "\Panel.cfg", Win1251) 'открываем строку как чтение
            строка = 1
            Найденный_блок_панели = False
            Найденный_блок_панели_Win00 = False
            While ПодчитанныйФайл_WIN00.Peek() <> -1 'проверяем на наличие знака прекращения (-1)
                WindowN(строка) = ПодчитанныйФайл_WIN00.ReadLine() 'считываем строку и запоминаем ее
                If WindowN(строка).StartsWith("[Window00]") Then Найденный_блок_панели = True
                If Найденный_блок_панели Then
                    If WindowN(строка).StartsWith("gauge00") Then Найденный_блок_панели_Win00 = True
                End If
                If Найденный_блок_панели_Win00 Then
                    If WindowN(строка).StartsWith("gauge") Then
                        номер_нижней_гауги = CInt(Mid(WindowN(строка), 6, 2))
                    ElseIf WindowN(строка).StartsWith("//") Then  'пропускаем комментированные строки при поиске гаугей
                    Else
                        'ниже выбираем двух-, или трех- значный номер гаужи, теперь номер их- 99
                        Dim входной_номер_гауги As String
                        If номер_нижней_гауги + 1 < 10 Then
                            входной_номер_гауги = "0" & LTrim(Str(номер_нижней_гауги + 1))
                        Else
                            входной_номер_гауги = номер_нижней_гауги + 1
                        End If
                        WindowN(строка) = "gauge" & входной_номер_гауги & "=" & добавляемая_строка & vbNewLine & WindowN(строка)
                        'вставляем нашу строку с номером гауги на единицу больше, чем позиция последней в блоке панели
                        Найденный_блок_панели_Win00 = False
                        Найденный_блок_панели = False
                        Найденный_блок_гаугей_ниже = True
                    End If
                End If
                строка = строка + 1
            End While
            'вставляем добаляемую строку в [vcockpit01]/[window00]/[window01] экран
            ПодчитанныйФайл_WIN00.Close()
            конец_файла = строка - 1
            ' Written back without clearing attributes again; they were already set to Normal
            ' before the first write.
            Dim ДобавляемыйФайл_WIN00 As StreamWriter
            ДобавляемыйФайл_WIN00 = New System.IO.StreamWriter(путь_к_panel & "\Panel.cfg", False, Win1251)
            For строка = 1 To конец_файла
                ДобавляемыйФайл_WIN00.WriteLine(WindowN(строка))
            Next
            ДобавляемыйФайл_WIN00.Close()
        End If
    End Sub
    '-------------------------------------------------------
    'просмотр инструкции
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Record 1 of the same ini file holds the folder of the PDF manual. Process.Start opens it
        ' with the program Windows associates with .pdf.
        Dim endsim As String = ""
        ' Uses the same file number 1 as Form1_Load; both close it right after reading.
        FileOpen(1, Crewfolder & "\throttlevariable.ini", OpenMode.Random)
        FileGet(1, endsim, 1)
        FileClose(1)
        System.Diagnostics.Process.Start(endsim & "\Индикатор РУД Инструкция.pdf")
    End Sub

    ''' <summary>
    ''' Handles both radio buttons, so a switch raises two events and the list is rebuilt twice;
    ''' each time RadioAircraft.Checked decides the folder. ListView2 and путь_к_panel keep the
    ''' previous aircraft until a new row is selected.
    ''' </summary>
    Private Sub RadioAircraft_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAircraft.CheckedChanged, RadioHelicopter.CheckedChanged
        If файл_свободен Then
            If RadioAircraft.Checked Then
                airplanepath = simroot & "SimObjects\Airplanes\"
                список_самолетов()
            Else
                airplanepath = simroot & "SimObjects\Rotorcraft\"
                список_самолетов()
            End If
        End If
    End Sub

End Class

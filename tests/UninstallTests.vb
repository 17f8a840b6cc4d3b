' Drives the uninstaller as a user would and checks what it leaves behind. Each test builds a
' fresh scratch root and Form1; Удалить shows Form1, clicks its button, and takes the Form2 this
' opens, which does the removal while loading. Готово clicks Form2's button, which raises one
' question box, so tests wrap it in Ответить. Two tests call Form2's removal methods directly on a
' Panel.cfg written into the root. Dispose frees Form2 when a test opened one, then Form1, then
' deletes the root.
Imports Xunit

''' <summary>
''' The uninstaller's jobs, run through its Form1 and Form2 as the program joins them, on a scratch
''' copy of the sample simulator where the stand-in installer has put the product's files.
''' </summary>
Public Class UninstallTests
    Implements IDisposable

    Private ReadOnly Корень As String = Симулятор.Установить()
    Private ReadOnly Начало As New Uninstall.Form1()
    Private Удаление As Uninstall.Form2

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stays Nothing in tests that never call Удалить.
        If Удаление IsNot Nothing Then Удаление.Dispose()
        Начало.Dispose()
        IO.Directory.Delete(Корень, True)
    End Sub

    ''' <summary>Opens Form1 and confirms there; Form2 uninstalls as it loads.</summary>
    Private Sub Удалить()
        Начало.Show()
        CType(Начало.Controls.Find("Button1", True)(0), Button).PerformClick()
        Удаление = Application.OpenForms.OfType(Of Uninstall.Form2)().Single()
    End Sub

    Private Sub Готово()
        CType(Удаление.Controls.Find("Button1", True)(0), Button).PerformClick()
    End Sub

    Private Function Cfg(ByVal Категория As String, ByVal Самолет As String) As String
        Return Корень & "/Simulator/SimObjects/" & Категория & "/" & Самолет & "/panel/Panel.cfg"
    End Function

    ' A Panel.cfg over 1500 lines is cleaned like any other, and the aircraft after it too.
    <Fact>
    Public Sub Удаление_убирает_индикатор_и_файлы_продукта()
        IO.File.AppendAllLines(Cfg("Airplanes", "C172"), Enumerable.Repeat("//", 1500), Win1251)
        Dim C172 As String() = Строки(Cfg("Airplanes", "C172"))
        Удалить()
        Assert.Equal({"[Window Titles]", "Window00=Main Panel", "Window01=Overhead", "Window02=Pedestal", "Window03=FMC",
                      "[Window00]", "[Window01]", "[Window02]", "[Window03]", "[Vcockpit01]", "[Default View]"}, Окна(Cfg("Airplanes", "B737_800")))
        Assert.Equal({"[Window Titles]", "Window00=Main Panel", "Window01=Radio Stack", "[Window00]", "[Window01]", "[Vcockpit01]", "[Default View]"}, Окна(Cfg("Rotorcraft", "Bell_206B")))
        Dim B737 As String() = Строки(Cfg("Airplanes", "B737_800"))
        Assert.Equal("gauge01=B737!VC_Compass, 64,0,64,64", B737(Array.IndexOf(B737, "gauge00=B737!VC_Clock, 0,0,64,64") + 1))
        Assert.DoesNotContain(B737.Concat(Строки(Cfg("Rotorcraft", "Bell_206B"))), Function(s) s.Contains("THROTTLEINDICATOR"))
        ' C172 starts without the indicator, so its file must come back unchanged line for line.
        Assert.Equal(C172, Строки(Cfg("Airplanes", "C172")))
        Assert.False(IO.File.Exists(Корень & "/Simulator/Gauges/THROTTLEINDICATOR.CAB"))
        Assert.False(IO.File.Exists(Корень & "/Install/Panel_master.exe"))
        Assert.False(IO.File.Exists(Корень & "/Install/Инструкция.pdf"))
        Assert.False(IO.Directory.Exists(Корень & "/appdata/THROTTLEINDICATOR"))
        ' Form2 has hidden Form1 by the end of loading, while its own button is shown.
        Assert.False(Начало.Visible)
        Assert.True(Удаление.Controls.Find("Button1", True)(0).Visible)
    End Sub

    <Fact>
    Public Sub Готово_с_ответом_Нет_закрывает_программу()
        Удалить()
        ' One box is expected; answering No ends the program, which disposes Form1.
        Assert.Equal(1, Ответить(DialogResult.No, AddressOf Готово))
        Assert.True(Начало.IsDisposed)
    End Sub

    ' Linux has no cmd.exe, so Shell fails on the batch file it was handed.
    <Fact>
    Public Sub Готово_с_ответом_Да_пишет_crewdel_bat()
        Удалить()
        Ответить(DialogResult.Yes, Sub() Assert.ThrowsAny(Of Exception)(AddressOf Готово))
        ' The batch file lands in TEMP, which Установить pointed at the scratch root, and its cd
        ' line names that root.
        Assert.Equal({"cd " & Корень, " ping 127.0.0.1 -n 3", "rd /S /Q %1", "rd /S /Q %2", "del /F /Q %3"}, Строки(Корень & "/crewdel.bat"))
    End Sub

    <Fact>
    Public Sub Закрытие_окна_удаления_закрывает_программу()
        Удалить()
        Удаление.Close()
        ' Closing Form2 by itself, without Готово, still disposes Form1.
        Assert.True(Начало.IsDisposed)
    End Sub

    ' Numbers from 10 up are written without a leading zero.
    <Fact>
    Public Sub Удаление_панели_сдвигает_окна_от_десяти()
        Dim Названия As String() = Enumerable.Range(0, 11).Select(Function(N) "P" & N).ToArray()
        Записать_cfg(Корень & "/Panel.cfg", Названия.Take(9).Concat({"Индикатор РУД"}).Concat(Названия.Skip(9)).ToArray(), 1)
        Using Форма As New Uninstall.Form2()
            For Each Тип As String In {"Default", "FA18"}
                Форма.Удаление_панели(Корень & "/Panel.cfg", "Индикатор РУД", "gauge00=THROTTLEINDICATOR!" & Тип & ",0,0,0,0", 8)
            Next
        End Using
        Assert.Equal({"[Window Titles]"}.Concat(Названия.Select(Function(Имя, N) "Window" & N.ToString("00") & "=" & Имя)).Concat(Названия.Select(Function(Имя, N) "[Window" & N.ToString("00") & "]")).Concat({"[Vcockpit01]", "[Default View]"}), Окна(Корень & "/Panel.cfg"))
        Dim Все As String() = Строки(Корень & "/Panel.cfg")
        ' [Window09] now holds P9's gauge, which was written under [Window10].
        Assert.Equal("gauge00=X!P9, 0,0,1,1", Все(Array.IndexOf(Все, "[Window09]") + 1))
    End Sub

    <Fact>
    Public Sub Удаление_гауги_с_трехзначным_номером_сдвигает_следующие()
        Записать_cfg(Корень & "/Panel.cfg", {"P0"}, 102, Ontop:=100)
        Using Форма As New Uninstall.Form2()
            Форма.Удаление_гауги(Корень & "/Panel.cfg", "THROTTLEINDICATOR!ontop,2,2,2,2")
        End Using
        Dim Все As String() = Строки(Корень & "/Panel.cfg")
        ' Removing the ontop gauge100 moves G101 up to number 100, and the blank line before
        ' [Default View] follows it.
        Assert.Equal({"gauge99=X!G99, 0,0,1,1", "gauge100=X!G101, 0,0,1,1", ""}, Все.Skip(Array.IndexOf(Все, "gauge99=X!G99, 0,0,1,1")).Take(3))
    End Sub
End Class

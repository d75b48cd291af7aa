Imports System.Drawing

''' <summary>One test a job of shared/JOBS.md, through the windows as the start builds them.</summary>
Public Class Задачи
    ''' <summary>
    ''' Colours are compared as ARGB integers, so only the channel values count, not whether a Color
    ''' was made by name or from numbers.
    ''' </summary>
    Private Shared ReadOnly Зелёный As Integer = Color.FromArgb(128, 255, 128).ToArgb()
    Private Shared ReadOnly Серебряный As Integer = Color.Silver.ToArgb()

    <Fact>
    Public Sub Старт_строит_окна()
        ' 36 is the 12 labels, 8 fields, 10 buttons, 5 panels and the list that the start places.
        Dim окно = Объект("Рассчитать").FindForm()
        Assert.Equal(36, окно.Controls.Count)
        For Each элемент As Control In окно.Controls
            Assert.Same(элемент, Объект(элемент.Name))
            Assert.True(элемент.Visible, элемент.Name)
            ' Every pair of distinct controls is checked for overlapping bounds, so a layout
            ' change in the start that makes two controls overlap fails here.
            For Each другой As Control In окно.Controls
                Assert.True(элемент Is другой OrElse Not элемент.Bounds.IntersectsWith(другой.Bounds), элемент.Name & " / " & другой.Name)
            Next
        Next
        Assert.False(_Полезные_объекты0_Полезные_объекты0.Visible)
        ' The utility object is looked up through RunProj directly, since Объект only finds names
        ' under Окно1.
        Assert.IsType(Of PoleznieObj)(RunProj.GetObjFromUniqName("_Полезные объекты._Экран"))
    End Sub

    <Fact>
    Public Sub Рассчитать_умножает_на_плотность()
        For Each пример In {({"50", "0,84", "42"}), ({"12.5", "0,84", "10,5"}), ({"50", "", "0"})}
            Объект("Ввод стоимости закупки").Text = пример(0)
            Объект("Плотность").Text = пример(1)
            Объект("Рассчитать").PerformClick()
            Assert.Equal(пример(2), Объект("Результат перевода в Л").Text)
        Next
    End Sub

    <Fact>
    Public Sub Группа_расстояния()
        ПроверитьГруппу("индекс км", {"Москва", "от 30 до 70 км", "от 70 и более"}, {"0,2", "0,35", "0,4"})
    End Sub

    <Fact>
    Public Sub Группа_объема()
        ПроверитьГруппу("индекс объема", {"менее 5000л", "от5 до11", "от 11 до 20", "более 20"}, {"0,8", "0,6", "0,4", "0,3"})
    End Sub

    ''' <summary>
    ''' After each click the field must hold the matching index and only the clicked button may be
    ''' green, which also checks that the previously highlighted button goes back to silver.
    ''' </summary>
    Private Shared Sub ПроверитьГруппу(поле As String, кнопки As String(), индексы As String())
        For i = 0 To кнопки.Length - 1
            Объект(кнопки(i)).PerformClick()
            Assert.Equal(индексы(i), Объект(поле).Text)
            For Each кнопка In кнопки
                Assert.Equal(If(кнопка = кнопки(i), Зелёный, Серебряный), Объект(кнопка).BackColor.ToArgb())
            Next
        Next
    End Sub

    <Fact>
    Public Sub Результат_цены_складывает_и_делит()
        Объект("Ввод стоимости закупки").Text = "50"
        Объект("Плотность").Text = "0,84"
        Объект("Рассчитать").PerformClick()
        Объект("Москва").PerformClick()
        Объект("менее 5000л").PerformClick()
        Объект("Наценка").Text = "3"
        Объект("Результат цены").PerformClick()
        ' 50 × 0,84 = 42, then 42 + 0,2 + 0,8 + 3 = 46 a litre, and 46 / 0,84 is about 54,7619 a
        ' kilogram, so only the start of that text is compared.
        Assert.Equal("46", Объект("цена общая за л").Text)
        Assert.StartsWith("54,76", Объект("цена общая за кг").Text)
        Объект("Наценка").Text = ""
        Объект("Результат цены").PerformClick()
        ' An empty mark-up reads as 0, so the same sum drops to 43.
        Assert.Equal("43", Объект("цена общая за л").Text)
    End Sub

    <Fact>
    Public Sub Сброс_очищает_поля_и_кнопки()
        Объект("Москва").PerformClick()
        Объект("более 20").PerformClick()
        ' Two buttons are highlighted and all eight fields filled first, so the reset has
        ' something to clear in every field and in both groups.
        For Each поле In Поля
            Объект(поле).Text = "1"
        Next
        Объект("Сброс").PerformClick()
        For Each поле In Поля
            Assert.Equal("", Объект(поле).Text)
        Next
        For Each кнопка In {"Москва", "от 30 до 70 км", "от 70 и более", "менее 5000л", "от5 до11", "от 11 до 20", "более 20"}
            Assert.Equal(Серебряный, Объект(кнопка).BackColor.ToArgb())
        Next
    End Sub

    <Fact>
    Public Sub Фильтр_клавиш()
        ' OnKeyPress is protected, so it is called through reflection; it raises KeyPress and the
        ' handler's TextBoxAllow verdict comes back in e.Handled.
        Dim OnKeyPress = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each поле In Поля
            Dim набрано = ""
            For Each клавиша In "1a,5.x" & ControlChars.Back
                Dim e As New KeyPressEventArgs(клавиша)
                OnKeyPress.Invoke(Объект(поле), {e})
                If Not e.Handled Then набрано &= клавиша
            Next
            Assert.Equal("1,5" & ControlChars.Back, набрано)
        Next
    End Sub

    <Fact>
    Public Sub Закрытие_окон()
        ' Closing the main window ends the message loop, so that run happens in a separate
        ' application domain with its own copy of the shared modules, leaving the windows used
        ' here open.
        Dim домен = AppDomain.CreateDomain("закрытие", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            домен.DoCallBack(AddressOf ЗакрытьГлавноеОкно)
            ' The result comes back through domain data, since the callback's locals stay in the
            ' other domain.
            Assert.Equal(True, домен.GetData("программа завершена"))
        Finally
            AppDomain.Unload(домен)
        End Try

        ' ForbidClose is checked before MainForm, so closing the main window with it set cancels
        ' the close; it is reset at once so later tests can close normally.
        Dim окно = Объект("Рассчитать").FindForm()
        окно.Props.ForbidClose = "Да"
        окно.Close()
        окно.Props.ForbidClose = "Нет"
        Assert.True(окно.Visible)

        ' The utility window is not the main one, so Close only hides it and the same instance can
        ' be shown again.
        _Полезные_объекты0_Полезные_объекты0.Show()
        _Полезные_объекты0_Полезные_объекты0.Close()
        Assert.False(_Полезные_объекты0_Полезные_объекты0.Visible)
        _Полезные_объекты0_Полезные_объекты0.Show()
        Assert.True(_Полезные_объекты0_Полезные_объекты0.Visible)
        _Полезные_объекты0_Полезные_объекты0.Hide()
    End Sub

    ''' <summary>In a domain of its own, the user closes the main window of the running program.</summary>
    Private Shared Sub ЗакрытьГлавноеОкно()
        ' A timer ticking inside the loop Main starts closes Окно1 as a user would; if the form is
        ' not disposed afterwards, ExitThread still ends the loop, so Main returns and the test
        ' fails instead of hanging.
        Dim закрыто = False
        Dim таймер As New Timer With {.Interval = 200}
        AddHandler таймер.Tick, Sub()
                                    таймер.Stop()
                                    Окно10Окно10.Close()
                                    закрыто = Окно10Окно10.IsDisposed
                                    If Not закрыто Then Application.ExitThread()
                                End Sub
        таймер.Start()
        Main()
        AppDomain.CurrentDomain.SetData("программа завершена", закрыто)
    End Sub

    <Fact>
    Public Sub Клик_во_время_старта_ничего_не_меняет()
        Объект("Сброс").PerformClick()
        ' The flag is set by hand and cleared in Finally so other tests keep working clicks; text
        ' typed directly still changes, which is why Плотность keeps 0,84 while computed fields
        ' and colours stay as Сброс left them.
        RunProj.isINITIALIZATED = True
        Try
            Объект("Ввод стоимости закупки").Text = "50"
            Объект("Плотность").Text = "0,84"
            For Each кнопка In {"Рассчитать", "Москва", "более 20", "Результат цены"}
                Объект(кнопка).PerformClick()
            Next
            Объект("Сброс").PerformClick()
        Finally
            RunProj.isINITIALIZATED = False
        End Try
        Assert.Equal("", Объект("Результат перевода в Л").Text)
        Assert.Equal("", Объект("индекс км").Text)
        Assert.Equal("", Объект("цена общая за л").Text)
        Assert.Equal("0,84", Объект("Плотность").Text)
        Assert.Equal(Серебряный, Объект("Москва").BackColor.ToArgb())
    End Sub
End Class

''' <summary>The program, built once as the start builds it and shown; its objects are found by their unique names.</summary>
Friend Module Программа
    Public ReadOnly Поля As String() = {"Ввод стоимости закупки", "Плотность", "Результат перевода в Л", "индекс км",
                                        "индекс объема", "Наценка", "цена общая за л", "цена общая за кг"}
    ''' <summary>
    ''' The windows are built and Окно1 shown once, on the first lookup, so every test shares the
    ''' same controls and values left by one test are seen by the next.
    ''' </summary>
    Private ReadOnly Запуск As New Lazy(Of Form)(Function()
                                                    ПостроитьОкна()
                                                    Окно10Окно10.Show()
                                                    Return Окно10Окно10
                                                End Function)

    Public Function Объект(имя As String) As Object
        ' The value is read only to force that build before the lookup.
        Dim окно = Запуск.Value
        Return RunProj.GetObjFromUniqName("Окно1." & имя)
    End Function
End Module

''' <summary>
''' The start: builds the windows, then runs Окно1, the main window, until it closes.
''' </summary>
Partial Module CodeAlg
    ''' <summary>
    ''' The windows are built before the message loop starts, because every handler finds its
    ''' controls through the names registered there; Application.Run returns once Окно1 closes or a
    ''' handler calls Application.Exit.
    ''' </summary>
    Public Sub Main()
        ПостроитьОкна()
        Application.Run(Окно10Окно10)
    End Sub

    ''' <summary>
    ''' Places each control of Окно1 under its name and registers it as "Окно1.name"; numbers are
    ''' read and shown with a decimal comma, whatever the machine's locale.
    ''' </summary>
    Public Sub ПостроитьОкна()
        ' Kept true for the whole build and cleared only at the end, so a Click raised meanwhile
        ' leaves fields and colours untouched.
        RunProj.isINITIALIZATED = True
        ' InvariantCulture is read-only, so a clone is changed; numbers the handlers turn into
        ' text then come out as 10,5, not 10.5.
        Dim культура = CType(Globalization.CultureInfo.InvariantCulture.Clone(), Globalization.CultureInfo)
        культура.NumberFormat.NumberDecimalSeparator = ","
        Globalization.CultureInfo.DefaultThreadCurrentCulture = культура

        ' The three arrays are parallel: entry i of поля gets the name at i in имена_полей and the
        ' label надписи(i), so reordering one array means reordering the others.
        Dim поля = {Окно10Ввод_стоимости_закупки0, Окно10Плотность0, Окно10Результат_перевода_в_Л0, Окно10индекс_км0,
                    Окно10индекс_объема0, Окно10Наценка0, Окно10цена_общая_за_л0, Окно10цена_общая_за_кг0}
        Dim имена_полей = {"Ввод стоимости закупки", "Плотность", "Результат перевода в Л", "индекс км",
                           "индекс объема", "Наценка", "цена общая за л", "цена общая за кг"}
        Dim надписи = {Окно10Надпись10, Окно10Надпись20, Окно10Надпись30, Окно10Надпись40, Окно10Надпись50, Окно10Надпись60,
                       Окно10Надпись70, Окно10Надпись80, Окно10Надпись90, Окно10Надпись100, Окно10Надпись110, Окно10Надпись120}
        ' Row i sits at y = 10 + i * 30, so the eighth row is at 220; labels 9 to 12 share one row
        ' at y = 310, starting at x = 10, 90, 170 and 250.
        For i = 0 To 7
            Разместить(надписи(i), "Надпись" & (i + 1), 10, 10 + i * 30, 190, 23).Text = имена_полей(i)
            Разместить(поля(i), имена_полей(i), 205, 10 + i * 30, 120, 23)
        Next
        For i = 8 To 11
            Разместить(надписи(i), "Надпись" & (i + 1), 10 + (i - 8) * 80, 310, 75, 23).Text = "Надпись" & (i + 1)
        Next

        Dim кнопки = {Окно10Рассчитать0, Окно10Москва0, Окно10от_30_до_70_км0, Окно10от_70_и_более0, Окно10менее_5000л0,
                      Окно10от5_до110, Окно10от_11_до_200, Окно10более_200, Окно10Результат_цены0, Окно10Сброс0}
        Dim имена_кнопок = {"Рассчитать", "Москва", "от 30 до 70 км", "от 70 и более", "менее 5000л",
                            "от5 до11", "от 11 до 20", "более 20", "Результат цены", "Сброс"}
        For i = 0 To 9
            Разместить(кнопки(i), имена_кнопок(i), 340, 10 + i * 30, 140, 26).Text = имена_кнопок(i)
            ' Only the seven group buttons start silver; Рассчитать, Результат цены and Сброс keep
            ' the default colour.
            If i >= 1 And i <= 7 Then кнопки(i).Props.Backcolor = "серебряный"
        Next

        Dim панели = {Окно10Панель_10, Окно10Панель_20, Окно10Панель_30, Окно10Панель_40, Окно10Панель_50}
        For i = 0 To 4
            Разместить(панели(i), "Панель " & (i + 1), 10 + i * 60, 345, 50, 40).BorderStyle = BorderStyle.FixedSingle
        Next
        Разместить(Окно10Большой_список10, "Большой список1", 340, 310, 140, 80)

        Окно10Окно10.Text = "Окно1"
        Окно10Окно10.ClientSize = New Size(490, 400)
        Окно10Окно10.Props.MainForm = "Да"
        _Полезные_объекты0_Полезные_объекты0.Text = "_Полезные объекты"
        _Полезные_объекты0_Полезные_объекты0.Props.MainForm = "Нет"
        RunProj.isINITIALIZATED = False
    End Sub

    ''' <summary>
    ''' Returns the control with its own type, so the caller can set Text or BorderStyle in the same
    ''' statement.
    ''' </summary>
    Private Function Разместить(Of T As Control)(объект As T, имя As String, x As Integer, y As Integer, ширина As Integer, высота As Integer) As T
        объект.Name = имя
        объект.SetBounds(x, y, ширина, высота)
        Окно10Окно10.Controls.Add(объект)
        RunProj.AddObj("Окно1." & имя, объект)
        Return объект
    End Function
End Module

' Wires the events of the windows Окно10 and _Полезные_объекты0 into a price calculator that works
' on the project's named objects. Each click handler returns at once while RunProj.isINITIALIZATED
' is set. Otherwise it opens a PropertysSobyt for the clicked control, reads and writes other
' controls through RunProj.GetObjFromUniqName with "Окно1.<name>" strings, and ends by calling
' Zavershit. Field texts carry results from one handler to the next, so the distance and volume
' buttons and Рассчитать0 must fill their fields before Результат_цены0 can price. Window closing
' is coordinated across both windows through the shared proj.isCLOSING flag.
Partial Module CodeAlg

#Region "Объявление функций"

#Region "Окно10"
#End Region

#Region "Полезные_объекты0"
#End Region

#End Region

#Region "Объявление событий"

#Region "Окно10"
    ''' <summary>
    ''' Disposing a window whose MainForm property DaOrNet accepts ends the application. isCLOSING
    ''' is set before Application.Exit so that the FormClosing handlers of other windows take their
    ''' exit branch instead of cancelling and hiding.
    ''' </summary>
    Public Sub Окно10Окно10_DisposedEnd(sender As Object, e As System.EventArgs) Handles Окно10Окно10.Disposed
        If DaOrNet(Окно10Окно10.Props.MainForm) Then
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub
    ''' <summary>
    ''' There are three outcomes. ForbidClose keeps the window open. A main window, or any window
    ''' once isCLOSING is set, hides and exits the application. Any other window is only hidden.
    ''' ForbidClose is tested first, so it wins even when isCLOSING is set. MainForm is compared
    ''' case-insensitively, through UCase, with the result of trans for "Да", rather than passed to
    ''' DaOrNet as in the Disposed handler.
    ''' </summary>
    Public Sub Окно10Окно10_FormClosingNado(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Окно10Окно10.FormClosing
        If DaOrNet(Окно10Окно10.Props.ForbidClose) Then
            ' Cancelling here leaves the window open and visible.
            e.Cancel = True
        ElseIf UCase(Окно10Окно10.Props.MainForm) = UCase(trans("Да", False, False, False, False)) Or proj.isCLOSING Then 'окно является той основной, при закрытии которой закрываем приложение
            Окно10Окно10.Hide()
            Application.Exit()
        Else
            ' Cancelling and hiding keeps the form object alive, so its fields keep their values
            ' and it can be shown again.
            e.Cancel = True
            Окно10Окно10.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Each input field passes its keystrokes to TextBoxAllow, and a True result sets Handled,
    ''' which WinForms treats as suppressing the typed character. The same filter is attached to the
    ''' seven fields below.
    ''' </summary>
    Public Sub Окно10Ввод_стоимости_закупки0_KeyPressNado(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Ввод_стоимости_закупки0.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    Public Sub Окно10Плотность0_KeyPressNado(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Плотность0.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    ''' <summary>
    ''' The filter covers the computed fields too, but it limits only typing; the click handlers
    ''' below fill these fields by assigning Props.Text.
    ''' </summary>
    Public Sub Окно10Результат_перевода_в_Л0_KeyPressNado(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Результат_перевода_в_Л0.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    Public Sub Окно10индекс_объема0_KeyPressNado(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10индекс_объема0.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    Public Sub Окно10индекс_км0_KeyPressNado(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10индекс_км0.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    Public Sub Окно10цена_общая_за_л0_KeyPressNado(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10цена_общая_за_л0.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    Public Sub Окно10цена_общая_за_кг0_KeyPressNado(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10цена_общая_за_кг0.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
    Public Sub Окно10Наценка0_KeyPressNado(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Окно10Наценка0.KeyPress
        e.Handled = TextBoxAllow(sender, e)
    End Sub
#End Region

#Region "Полезные_объекты0"
    ''' <summary>
    ''' Mirrors the Окно10 disposal handler. Both set the same proj.isCLOSING flag, so disposing
    ''' either main window lets the other window close during exit.
    ''' </summary>
    Public Sub _Полезные_объекты0_Полезные_объекты0_DisposedEnd(sender As Object, e As System.EventArgs) Handles _Полезные_объекты0_Полезные_объекты0.Disposed
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.MainForm) Then
            proj.isCLOSING = True
            Application.Exit()
        End If
    End Sub
    ''' <summary>
    ''' Makes the same three-way closing decision as Окно10, using this window's own ForbidClose and
    ''' MainForm properties and the shared isCLOSING flag.
    ''' </summary>
    Public Sub _Полезные_объекты0_Полезные_объекты0_FormClosingNado(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles _Полезные_объекты0_Полезные_объекты0.FormClosing
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.ForbidClose) Then
            e.Cancel = True
        ElseIf UCase(_Полезные_объекты0_Полезные_объекты0.Props.MainForm) = UCase(trans("Да", False, False, False, False)) Or proj.isCLOSING Then 'окно является той основной, при закрытии которой закрываем приложение
            _Полезные_объекты0_Полезные_объекты0.Hide()
            Application.Exit()
        Else
            e.Cancel = True
            _Полезные_объекты0_Полезные_объекты0.Hide()
        End If
    End Sub
#End Region

#End Region

#Region "Кнопка1"
    Public Sub Окно10Рассчитать0_Click(sender As Object, e As System.EventArgs) Handles Окно10Рассчитать0.Click
        ' Clicks are ignored while the project is initialising, so setting up controls does not
        ' trigger calculations. Every click handler below opens with this guard.
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        ' The PropertysSobyt is built from the control's MyObj, the event args and the event name
        ' "Клик", and Zavershit is called on it once all writes are done.
        With New PropertysSobyt(Окно10Рассчитать0.MyObj, e, Nothing, "Клик")
            RunProj.GetObjFromUniqName("Окно1.Результат перевода в Л").Props.Text = ToDouble(RunProj.GetObjFromUniqName("Окно1.Ввод стоимости закупки").Props.Text) * ToDouble(RunProj.GetObjFromUniqName("Окно1.Плотность").Props.Text)
            .Zavershit()
        End With
    End Sub
    Public Sub Окно10Москва0_Click(sender As Object, e As System.EventArgs) Handles Окно10Москва0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        With New PropertysSobyt(Окно10Москва0.MyObj, e, Nothing, "Клик")
            ' The three distance buttons form a group. Each writes its index into индекс км (here
            ' 0,2, with a comma as the decimal mark), gives itself the "128; 255; 128;" colour and
            ' sets the other two to the reset colour, so only the last button pressed stays
            ' highlighted.
            RunProj.GetObjFromUniqName("Окно1.индекс км").Props.Text = "0,2"
            RunProj.GetObjFromUniqName("Окно1.Москва").Props.Backcolor = "128; 255; 128;"
            RunProj.GetObjFromUniqName("Окно1.от 30 до 70 км").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.от 70 и более").Props.Backcolor = "серебряный"
            .Zavershit()
        End With
    End Sub
    Public Sub Окно10от_70_и_более0_Click(sender As Object, e As System.EventArgs) Handles Окно10от_70_и_более0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        With New PropertysSobyt(Окно10от_70_и_более0.MyObj, e, Nothing, "Клик")
            ' This distance choice writes an index of 0,4 and follows the same highlight-and-reset
            ' pattern as Москва0.
            RunProj.GetObjFromUniqName("Окно1.индекс км").Props.Text = "0,4"
            RunProj.GetObjFromUniqName("Окно1.от 70 и более").Props.Backcolor = "128; 255; 128;"
            RunProj.GetObjFromUniqName("Окно1.Москва").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.от 30 до 70 км").Props.Backcolor = "серебряный"
            .Zavershit()
        End With
    End Sub
    Public Sub Окно10от_30_до_70_км0_Click(sender As Object, e As System.EventArgs) Handles Окно10от_30_до_70_км0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        With New PropertysSobyt(Окно10от_30_до_70_км0.MyObj, e, Nothing, "Клик")
            ' This choice writes 0,35, which sits between the other two distance values, 0,2 and
            ' 0,4.
            RunProj.GetObjFromUniqName("Окно1.индекс км").Props.Text = "0,35"
            RunProj.GetObjFromUniqName("Окно1.от 30 до 70 км").Props.Backcolor = "128; 255; 128;"
            RunProj.GetObjFromUniqName("Окно1.Москва").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.от 70 и более").Props.Backcolor = "серебряный"
            .Zavershit()
        End With
    End Sub
    Public Sub Окно10менее_5000л0_Click(sender As Object, e As System.EventArgs) Handles Окно10менее_5000л0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        With New PropertysSobyt(Окно10менее_5000л0.MyObj, e, Nothing, "Клик")
            ' The volume buttons form a second group of four that write индекс объема. The values
            ' are 0,8 here, then 0,6, 0,4 and 0,3 for the larger bands. Each button highlights
            ' itself and resets the other three.
            RunProj.GetObjFromUniqName("Окно1.индекс объема").Props.Text = "0,8"
            RunProj.GetObjFromUniqName("Окно1.менее 5000л").Props.Backcolor = "128; 255; 128;"
            RunProj.GetObjFromUniqName("Окно1.от5 до11").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.от 11 до 20").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.более 20").Props.Backcolor = "серебряный"
            .Zavershit()
        End With
    End Sub
    Public Sub Окно10более_200_Click(sender As Object, e As System.EventArgs) Handles Окно10более_200.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        With New PropertysSobyt(Окно10более_200.MyObj, e, Nothing, "Клик")
            ' The handler is named более_200, but it writes to and highlights the object named
            ' "Окно1.более 20". Lookups go by the unique-name string, not by the handler name.
            RunProj.GetObjFromUniqName("Окно1.индекс объема").Props.Text = "0,3"
            RunProj.GetObjFromUniqName("Окно1.более 20").Props.Backcolor = "128; 255; 128;"
            RunProj.GetObjFromUniqName("Окно1.менее 5000л").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.от5 до11").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.от 11 до 20").Props.Backcolor = "серебряный"
            .Zavershit()
        End With
    End Sub
    Public Sub Окно10от_11_до_200_Click(sender As Object, e As System.EventArgs) Handles Окно10от_11_до_200.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        With New PropertysSobyt(Окно10от_11_до_200.MyObj, e, Nothing, "Клик")
            ' The handler name от_11_до_200 likewise differs from the object it highlights,
            ' "Окно1.от 11 до 20".
            RunProj.GetObjFromUniqName("Окно1.индекс объема").Props.Text = "0,4"
            RunProj.GetObjFromUniqName("Окно1.от 11 до 20").Props.Backcolor = "128; 255; 128;"
            RunProj.GetObjFromUniqName("Окно1.менее 5000л").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.от5 до11").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.более 20").Props.Backcolor = "серебряный"
            .Zavershit()
        End With
    End Sub
    Public Sub Окно10от5_до110_Click(sender As Object, e As System.EventArgs) Handles Окно10от5_до110.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        With New PropertysSobyt(Окно10от5_до110.MyObj, e, Nothing, "Клик")
            ' The от5 до11 band writes an index of 0,6.
            RunProj.GetObjFromUniqName("Окно1.индекс объема").Props.Text = "0,6"
            RunProj.GetObjFromUniqName("Окно1.от5 до11").Props.Backcolor = "128; 255; 128;"
            RunProj.GetObjFromUniqName("Окно1.более 20").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.менее 5000л").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.от 11 до 20").Props.Backcolor = "серебряный"
            .Zavershit()
        End With
    End Sub
    Public Sub Окно10Результат_цены0_Click(sender As Object, e As System.EventArgs) Handles Окно10Результат_цены0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        With New PropertysSobyt(Окно10Результат_цены0.MyObj, e, Nothing, "Клик")
            ' The price a litre is the converted purchase plus both indices and the mark-up; a
            ' kilogram costs that divided by the density.
            Dim цена_за_л = ToDouble(RunProj.GetObjFromUniqName("Окно1.Результат перевода в Л").Props.Text) + ToDouble(RunProj.GetObjFromUniqName("Окно1.индекс км").Props.Text) + ToDouble(RunProj.GetObjFromUniqName("Окно1.индекс объема").Props.Text) + ToDouble(RunProj.GetObjFromUniqName("Окно1.Наценка").Props.Text)
            ' Worked example: a converted value of 40, a km index of 0,2, a volume index of 0,8
            ' and a mark-up of 5 give 46 a litre. With a density of 0.8, a kilogram then costs 46
            ' / 0.8 = 57.5.
            RunProj.GetObjFromUniqName("Окно1.цена общая за л").Props.Text = цена_за_л
            ' The per-kilogram price reuses цена_за_л rather than recomputing it, so it always
            ' equals the litre price just written divided by the same density field that the
            ' conversion used.
            RunProj.GetObjFromUniqName("Окно1.цена общая за кг").Props.Text = цена_за_л / ToDouble(RunProj.GetObjFromUniqName("Окно1.Плотность").Props.Text)
            .Zavershit()
        End With
    End Sub
    Public Sub Окно10Сброс0_Click(sender As Object, e As System.EventArgs) Handles Окно10Сброс0.Click
        If RunProj.isINITIALIZATED Then
            Exit Sub
        End If
        With New PropertysSobyt(Окно10Сброс0.MyObj, e, Nothing, "Клик")
            ' Reset empties all eight text fields and returns every button in both groups to the
            ' reset colour. No distance or volume choice stays highlighted, so both indices must
            ' be chosen again before pricing.
            RunProj.GetObjFromUniqName("Окно1.Ввод стоимости закупки").Props.Text = ""
            RunProj.GetObjFromUniqName("Окно1.Плотность").Props.Text = ""
            RunProj.GetObjFromUniqName("Окно1.Результат перевода в Л").Props.Text = ""
            RunProj.GetObjFromUniqName("Окно1.индекс км").Props.Text = ""
            RunProj.GetObjFromUniqName("Окно1.индекс объема").Props.Text = ""
            RunProj.GetObjFromUniqName("Окно1.Наценка").Props.Text = ""
            RunProj.GetObjFromUniqName("Окно1.цена общая за л").Props.Text = ""
            RunProj.GetObjFromUniqName("Окно1.цена общая за кг").Props.Text = ""
            RunProj.GetObjFromUniqName("Окно1.Москва").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.от 30 до 70 км").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.от 70 и более").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.менее 5000л").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.от5 до11").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.от 11 до 20").Props.Backcolor = "серебряный"
            RunProj.GetObjFromUniqName("Окно1.более 20").Props.Backcolor = "серебряный"
            .Zavershit()
        End With
    End Sub
#End Region

End Module

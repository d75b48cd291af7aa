''' <summary>
''' The run-time objects that src/CodeAlg.vb and src/CodeAlg.Handlers.vb use: the control classes, their
''' Props, the registry of objects by unique name, the running event, and the helper functions.
''' </summary>
Public Class runProps
    Protected Obj As Control
    Private Shared ReadOnly Cveta As New Dictionary(Of String, Color) From {{"серебряный", Color.Silver}}

    Public Sub New(obj As Control)
        Me.Obj = obj
    End Sub

    Public Property Text As String
        Get
            Return Obj.Text
        End Get
        Set(value As String)
            Obj.Text = value
        End Set
    End Property

    ''' <summary>"R; G; B;" as in "128; 255; 128;", or a colour name as in "серебряный".</summary>
    Public WriteOnly Property Backcolor As String
        Set(value As String)
            If value.Contains(";") Then
                Dim rgb = value.Split(";"c)
                Obj.BackColor = Color.FromArgb(CInt(rgb(0)), CInt(rgb(1)), CInt(rgb(2)))
            Else
                Obj.BackColor = Cveta(LCase(value))
            End If
        End Set
    End Property
End Class

Public Class runFProps
    Inherits runProps
    Public MainForm As String = "Нет"
    Public ForbidClose As String = "Нет"

    Public Sub New(obj As Control)
        MyBase.New(obj)
    End Sub
End Class

Public Class runF
    Inherits Form
    Public ReadOnly Props As New runFProps(Me)
    Private vFormClosing As Boolean

    ''' <summary>
    ''' Under Mono, Application.Exit raises FormClosing again on the window whose FormClosing
    ''' handler called it; while that handler runs, the window does not raise it a second time.
    ''' </summary>
    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        If vFormClosing Then Return
        vFormClosing = True
        Try
            MyBase.OnFormClosing(e)
        Finally
            vFormClosing = False
        End Try
    End Sub
End Class

Public Class runT
    Inherits TextBox
    Public ReadOnly Props As New runProps(Me)
End Class

Public Class runB
    Inherits Button
    Public ReadOnly Props As New runProps(Me)

    Public ReadOnly Property MyObj As Object
        Get
            Return Me
        End Get
    End Property
End Class

Public Class runLb
    Inherits Label
    Public ReadOnly Props As New runProps(Me)
End Class

Public Class runP
    Inherits Panel
    Public ReadOnly Props As New runProps(Me)
End Class

Public Class runL
    Inherits ListBox
    Public ReadOnly Props As New runProps(Me)
End Class

''' <summary>A utility object of the window "_Полезные объекты", registered under the name it is given.</summary>
Public Class PoleznieObj
    Public Sub New(name As String)
        RunProj.AddObj("_Полезные объекты." & name, Me)
    End Sub
End Class

Public Module RunProj
    Public isINITIALIZATED As Boolean
    Private ReadOnly Obekty As New Dictionary(Of String, Object)

    Public Sub AddObj(uniqName As String, obj As Object)
        Obekty(uniqName) = obj
    End Sub

    ''' <summary>The registered object whose unique name ("window name.object name") is given.</summary>
    Public Function GetObjFromUniqName(uniqName As String) As Object
        Return Obekty(uniqName)
    End Function
End Module

Public Module proj
    Public isCLOSING As Boolean
End Module

''' <summary>
''' Describes the running event while its handler runs; Zavershit ends it, and the event it
''' interrupted is the running one again.
''' </summary>
Public Class PropertysSobyt
    Public Shared Tekuschee As PropertysSobyt
    Public ReadOnly Obj As Object
    Public ReadOnly Args As EventArgs
    Public ReadOnly Sobytie As String
    Private ReadOnly Prervannoe As PropertysSobyt

    Public Sub New(obj As Object, args As EventArgs, param As Object, sobytie As String)
        Me.Obj = obj
        Me.Args = args
        Me.Sobytie = sobytie
        Prervannoe = Tekuschee
        Tekuschee = Me
    End Sub

    Public Sub Zavershit()
        Tekuschee = Prervannoe
    End Sub
End Class

Public Module Funkcii
    ''' <summary>True drops the key: digits, the decimal comma and the control keys pass.</summary>
    Public Function TextBoxAllow(sender As Object, e As KeyPressEventArgs) As Boolean
        Return Not (Char.IsDigit(e.KeyChar) OrElse e.KeyChar = ","c OrElse Char.IsControl(e.KeyChar))
    End Function

    ''' <summary>The number a text holds, with a decimal comma or point; 0 when there is none.</summary>
    Public Function ToDouble(text As String) As Double
        Dim chislo As Double
        Double.TryParse(text.Replace(","c, "."c), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, chislo)
        Return chislo
    End Function

    Public Function DaOrNet(value As String) As Boolean
        Return UCase(value) = UCase(trans("Да", False, False, False, False))
    End Function

    ''' <summary>The text in the program's language; the program has one, Russian, so it comes back as it is.</summary>
    Public Function trans(text As String, flag1 As Boolean, flag2 As Boolean, flag3 As Boolean, flag4 As Boolean) As String
        Return text
    End Function
End Module

' Holds module-wide objects as public fields, all created eagerly with As New. One group shares
' the Окно10 prefix and mixes runF, runT, runB, runLb, runP and runL instances. A second group is
' a runF followed by PoleznieObj objects, each built from its own label string. Every field is
' WithEvents, so Handles clauses in this Partial module can bind to its events, and assigning a
' new object to a field moves those bindings to it. Option Strict Off lets calls on these objects
' be late-bound.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports Microsoft.Win32
Imports System.Security.Cryptography

Imports Kennedy.ManagedHooks
Imports System.Reflection

Imports System.Windows.Forms



Partial Friend Module CodeAlg
    '----------------------------------------------------------------------------
    Public WithEvents Окно10Окно10 As New runF
    ''' <summary>
    ''' Each field gets its own New instance, so no two names share an object. Instances are created
    ''' in declaration order when the module's shared fields are initialized.
    ''' </summary>
    Public WithEvents Окно10Ввод_стоимости_закупки0 As New runT
    Public WithEvents Окно10Плотность0 As New runT
    Public WithEvents Окно10Результат_перевода_в_Л0 As New runT
    Public WithEvents Окно10Рассчитать0 As New runB
    Public WithEvents Окно10Москва0 As New runB
    Public WithEvents Окно10от_70_и_более0 As New runB
    Public WithEvents Окно10от_30_до_70_км0 As New runB
    Public WithEvents Окно10индекс_объема0 As New runT
    Public WithEvents Окно10менее_5000л0 As New runB
    Public WithEvents Окно10индекс_км0 As New runT
    Public WithEvents Окно10более_200 As New runB
    Public WithEvents Окно10от_11_до_200 As New runB
    Public WithEvents Окно10от5_до110 As New runB
    Public WithEvents Окно10Сброс0 As New runB
    Public WithEvents Окно10Надпись10 As New runLb
    Public WithEvents Окно10Надпись20 As New runLb
    Public WithEvents Окно10Надпись30 As New runLb
    Public WithEvents Окно10Надпись40 As New runLb
    Public WithEvents Окно10цена_общая_за_л0 As New runT
    Public WithEvents Окно10Результат_цены0 As New runB
    Public WithEvents Окно10цена_общая_за_кг0 As New runT
    Public WithEvents Окно10Надпись50 As New runLb
    Public WithEvents Окно10Надпись60 As New runLb
    Public WithEvents Окно10Надпись70 As New runLb
    Public WithEvents Окно10Надпись80 As New runLb
    Public WithEvents Окно10Наценка0 As New runT
    Public WithEvents Окно10Надпись90 As New runLb
    Public WithEvents Окно10Надпись100 As New runLb
    Public WithEvents Окно10Панель_10 As New runP
    Public WithEvents Окно10Панель_20 As New runP
    Public WithEvents Окно10Панель_30 As New runP
    Public WithEvents Окно10Панель_40 As New runP
    Public WithEvents Окно10Панель_50 As New runP
    Public WithEvents Окно10Большой_список10 As New runL
    Public WithEvents Окно10Надпись110 As New runLb
    Public WithEvents Окно10Надпись120 As New runLb
    '----------------------------------------------------------------------------
    '----------------------------------------------------------------------------
    Public WithEvents _Полезные_объекты0_Полезные_объекты0 As New runF

    ''' <summary>
    ''' Each PoleznieObj gets a distinct string at construction, so the ten instances differ only by
    ''' that argument. Editing a string changes what the constructor receives, not the field name
    ''' that event handlers bind to.
    ''' </summary>
    Public WithEvents _Полезные_объекты0_Экран0 As New PoleznieObj("_Экран")
    Public WithEvents _Полезные_объекты0_Файлы_и_папки0 As New PoleznieObj("_Файлы и папки")
    Public WithEvents _Полезные_объекты0_Прерывания0 As New PoleznieObj("_Прерывания")
    Public WithEvents _Полезные_объекты0_Система0 As New PoleznieObj("_Система")
    Public WithEvents _Полезные_объекты0_Реестр0 As New PoleznieObj("_Реестр")
    Public WithEvents _Полезные_объекты0_Вызвать_событие0 As New PoleznieObj("_Вызвать событие")
    Public WithEvents _Полезные_объекты0_Текст0 As New PoleznieObj("_Текст")
    Public WithEvents _Полезные_объекты0_Показать_сообщение0 As New PoleznieObj("_Показать сообщение")
    Public WithEvents _Полезные_объекты0_Дата0 As New PoleznieObj("_Дата")
    Public WithEvents _Полезные_объекты0_Расширенные_возможности0 As New PoleznieObj("_Расширенные возможности")
    '----------------------------------------------------------------------------

End Module

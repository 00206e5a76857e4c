' Holds module-level fields, one object each, grouped by the prefixes Окно10, Окно20 and
' _Полезные_объекты0. Every field is declared WithEvents, so methods with Handles clauses naming a
' field receive that object's events. Assigning a new object to a field moves those handlers to
' the new object. Initializers run in the order written, so a field may read one declared above
' it.
Imports System.Net.Sockets
Imports System.Reflection

Partial Module CodeAlg
    ''' <summary>
    ''' The Окно10 group starts with its runF field and runs through
    ''' Окно10Всплывающее_меню1_Пункт40.
    ''' </summary>
    Public WithEvents Окно10Окно10 As New runF
    Public WithEvents Окно10Память10 As New runM
    Public WithEvents Окно10сек0 As New runM
    Public WithEvents Окно10фоне0 As New runM
    Public WithEvents Окно10Браузер10 As New runW
    Public WithEvents Окно10адрес0 As New runM
    Public WithEvents Окно10Надпись10 As New runLb
    Public WithEvents Окно10Надпись20 As New runLb
    Public WithEvents Окно10Кнопка10 As New runB
    Public WithEvents Окно10Рисунок10 As New runPb
    Public WithEvents Окно10переменная0 As New runM
    Public WithEvents Окно10Всплывающее_меню10 As New runCM
    ''' <summary>
    ''' This field reads CnMn from the field declared just above it. That works only because
    ''' initializers run in declaration order, and moving this line higher would dereference
    ''' Nothing. The strip is read once, so a later change to CnMn does not reach this field.
    ''' </summary>
    Public WithEvents Окно10Всплывающее_меню10CnMn As System.Windows.Forms.ContextMenuStrip = Окно10Всплывающее_меню10.CnMn
    Public WithEvents Окно10Секундомер10 As New runTm
    Public WithEvents Окно10Всплывающее_меню1_Пункт10 As New runMMs
    Public WithEvents Окно10рабочий0 As New runTm
    Public WithEvents Окно10Всплывающее_меню1_Пункт20 As New runMMs
    Public WithEvents Окно10Всплывающее_меню1_Пункт30 As New runMMs
    Public WithEvents Окно10Всплывающее_меню1_Пункт40 As New runMMs
    ''' <summary>
    ''' The Окно20 group follows the same layout, a runF field first, and runs through
    ''' Окно20Надпись40.
    ''' </summary>
    Public WithEvents Окно20Окно20 As New runF
    Public WithEvents Окно20Надпись20 As New runLb
    Public WithEvents Окно20Надпись30 As New runLb
    Public WithEvents Окно20Галочка10 As New runCB
    Public WithEvents Окно20Браузер10 As New runW
    Public WithEvents Окно20Кнопка10 As New runB
    Public WithEvents Окно20Надпись50 As New runLb
    Public WithEvents Окно20Надпись60 As New runLb
    Public WithEvents Окно20Бегунок10 As New runTb
    Public WithEvents Окно20Надпись10 As New runLb
    Public WithEvents Окно20Галочка20 As New runCB
    Public WithEvents Окно20сек0 As New runM
    Public WithEvents Окно20Секундомер10 As New runTm
    Public WithEvents Окно20Список10 As New runC
    Public WithEvents Окно20секунды0 As New runM
    Public WithEvents Окно20Надпись70 As New runLb
    Public WithEvents Окно20Надпись40 As New runLb
    Public WithEvents _Полезные_объекты0_Полезные_объекты0 As New runF
    ''' <summary>
    ''' The PoleznieObj fields from here down differ only in the underscore-prefixed string passed
    ''' to the constructor.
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

End Module

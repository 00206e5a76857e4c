''' <summary>
''' The start: lays out module CodeAlg's objects, registers their unique names, raises their Created
''' events in declaration order and runs the message loop with Окно1 as the main window.
''' </summary>
Public Module Program
    ''' <summary>
    ''' Start runs first, so every Created handler has already run by the time Окно1 is shown.
    ''' </summary>
    Public Sub Main()
        Start()
        Application.Run(Окно10Окно10)
    End Sub

    ''' <summary>All that the start does before the message loop.</summary>
    Public Sub Start()
        ' While this flag is set, every CodeAlg handler exits at once, so resizes and property
        ' changes made by Design run none of their logic.
        RunProj.isINITIALIZATED = True
        Design()
        Dim objects As New List(Of Object)
        For Each field As Reflection.PropertyInfo In GetType(CodeAlg).GetProperties()
            ' The field names encode the unique names: Окно10Надпись20 is "Окно1.Надпись2" and
            ' _Полезные_объекты0_Реестр0 is "_Полезные объекты._Реестр".
            If Not field.Name.EndsWith("0") Then Continue For
            ' Dropping the last "0" and splitting at the first remaining "0" gives the two parts:
            ' "Окно10Надпись20" becomes "Окно10Надпись2", then "Окно1" and "Надпись2".
            Dim parts() As String = field.Name.Substring(0, field.Name.Length - 1).Split({"0"c}, 2)
            For i As Integer = 0 To 1
                ' The first character is kept as it is, so "_Полезные_объекты" becomes "_Полезные
                ' объекты" with its leading underscore intact.
                parts(i) = parts(i)(0) & parts(i).Substring(1).Replace("_", " ")
            Next
            objects.Add(field.GetValue(Nothing))
            RunProj.Register(parts(0) & "." & parts(1), objects.Last())
        Next
        ' The flag is cleared before the Created events are raised; otherwise every Created
        ' handler would exit without loading the registry settings.
        RunProj.isINITIALIZATED = False
        For Each obj As Object In objects
            ' Objects without a RaiseCreated method, such as timers, browsers, lists and runM
            ' values, are skipped by the "?.".
            obj.GetType().GetMethod("RaiseCreated")?.Invoke(obj, Nothing)
        Next
    End Sub

    ''' <summary>The design properties: each object's form, place, size and caption.</summary>
    Private Sub Design()
        Dim w1 As runF = Окно10Окно10, w2 As runF = Окно20Окно20
        ' Forbidclose "Да" makes FormClosingNado cancel every close of Окно1, and Formclosing then
        ' hides it to the tray.
        Window(w1, "Интернет", 183, 63, "Да", "Да")
        Place(Окно10Надпись10, w1, 3, 7, 35, 15, "Сеть:")
        Place(Окно10Надпись20, w1, 38, 7, 32, 15, "")
        Place(Окно10Кнопка10, w1, 72, 3, 80, 22, "Проверить")
        Place(Окно10Рисунок10, w1, 156, 6, 16, 16, "")
        Окно10Рисунок10.BorderStyle = BorderStyle.FixedSingle
        Окно10Браузер10.Parent = w1
        Окно10Браузер10.Visible = False
        Окно10Секундомер10.Interval = 1000
        Окно10Секундомер10.Stop()
        Окно10рабочий0.Interval = 60000
        Окно10рабочий0.Stop()
        Окно10Всплывающее_меню1_Пункт10.Text = "Выход"
        Окно10Всплывающее_меню1_Пункт20.Text = "Проверить"
        Окно10Всплывающее_меню1_Пункт30.Text = "Проверка соединения"
        Окно10Всплывающее_меню1_Пункт40.Text = "Показать окно"
        Окно10Всплывающее_меню10CnMn.Items.AddRange({Окно10Всплывающее_меню1_Пункт10, Окно10Всплывающее_меню1_Пункт20,
                                                    Окно10Всплывающее_меню1_Пункт30, Окно10Всплывающее_меню1_Пункт40})
        ' This must be set before Окно1's Created handler sets Showintray, which copies this menu
        ' to the tray icon.
        w1.ContextMenuStrip = Окно10Всплывающее_меню10CnMn
        w1.Opacity = 1

        ' With Mainform "Нет", closing Окно2 only hides it, so the picture click can show it
        ' again.
        Window(w2, "Настройки", 335, 199, "Нет", "Нет")
        w2.Hide()
        Place(Окно20Галочка10, w2, 10, 8, 300, 20, "Проверять соединение автоматически")
        Place(Окно20Надпись10, w2, 28, 33, 50, 15, "каждые")
        Place(Окно20Список10, w2, 80, 30, 60, 21, "")
        Окно20Список10.DropDownStyle = ComboBoxStyle.DropDownList
        Окно20Список10.Items.Clear()
        Окно20Список10.Items.AddRange({"10", "30", "60", "300", "600"})
        Place(Окно20Надпись20, w2, 145, 33, 60, 15, "секунд")
        Place(Окно20Галочка20, w2, 10, 56, 300, 20, "Проверять обновления")
        Place(Окно20Надпись30, w2, 10, 86, 85, 15, "Прозрачность:")
        Place(Окно20Надпись50, w2, 95, 86, 30, 15, "10%")
        ' The range 10 to 100 matches Opacity, which divides by 100, so 30 gives 0.3.
        Place(Окно20Бегунок10, w2, 125, 80, 150, 30, "")
        Окно20Бегунок10.SetRange(10, 100)
        Окно20Бегунок10.TickFrequency = 10
        Окно20Бегунок10.Value = 100
        Place(Окно20Надпись60, w2, 278, 86, 40, 15, "100%")
        Place(Окно20Надпись70, w2, 10, 114, 150, 15, "Обновления:")
        ' Clicking this label restarts Секундомер1, so the update check runs again.
        Place(Окно20Надпись40, w2, 10, 134, 150, 15, "Проверить обновления")
        Окно20Надпись40.ForeColor = Color.Blue
        Place(Окно20Кнопка10, w2, 240, 128, 80, 25, "Сохранить")
        Окно20Браузер10.Parent = w2
        Окно20Браузер10.Visible = False
        Окно20Секундомер10.Interval = 1000
        Окно20Секундомер10.Stop()

        _Полезные_объекты0_Полезные_объекты0.Text = "_Полезные объекты"
    End Sub

    ''' <summary>
    ''' The size set here matches the size that the SizeChanged handlers force back.
    ''' </summary>
    Private Sub Window(form As runF, caption As String, width As Integer, height As Integer, mainform As String, forbidclose As String)
        form.Text = caption
        form.Size = New Size(width, height)
        form.FormBorderStyle = FormBorderStyle.FixedSingle
        form.MaximizeBox = False
        form.Props.Mainform = mainform
        form.Props.Forbidclose = forbidclose
    End Sub

    Private Sub Place(control As Control, form As Form, x As Integer, y As Integer, width As Integer, height As Integer, caption As String)
        control.Parent = form
        control.Bounds = New Rectangle(x, y, width, height)
        control.Text = caption
    End Sub
End Module

' Event handlers for a tray menu and a settings window that share their settings through registry
' keys, read and written via the "_Полезные объекты._Реестр" object. Each handler returns at once
' while RunProj.isINITIALIZATED is true. Otherwise it builds a PropertysSobyt, does its work, and
' then calls Zavershit on it. The settings button handler writes checkbox, list and slider values
' to the registry. Creation handlers read those values back to start the timer "Окно1.рабочий".
' Timer ticks and several menu events all run Окно10Кнопка10_Click. The settings window also
' compares loaded page text with a stored registry value.
Partial Module CodeAlg

    Public Sub Окно10Всплывающее_меню1_Пункт10_Created(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно10Всплывающее_меню1_Пункт10.Created
        ' The guard comes before PropertysSobyt is built, so a skipped event never reaches
        ' Zavershit. The same guard opens every handler in this module.
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As PropertysSobyt = New PropertysSobyt(Окно10Всплывающее_меню1_Пункт10.MyObj, e, Nothing, "Создание")


        ' UCase on both sides makes the auto flag case-insensitive, so "да" also starts the timer.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck\auto")) = UCase("Да")) Then
            RunProj.GetObjFromUniqName("Окно1.рабочий").Props.Start()
            ' The interval is the stored seconds text with "000" appended, so "30" becomes "30000"
            ' milliseconds. Here the timer is started before the interval is assigned, which is
            ' the opposite order to the save handler.
            RunProj.GetObjFromUniqName("Окно1.рабочий").Props.Interval = RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck\sec") & "000"
        End If

        Sobyt.Zavershit()
    End Sub
    ''' <summary>
    ''' Each tick reruns Окно10Кнопка10_Click with Nothing as event args, so the periodic work
    ''' repeats at the interval taken from the "sec" key.
    ''' </summary>
    Public Sub Окно10рабочий0_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно10рабочий0.Tick
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As PropertysSobyt = New PropertysSobyt(Окно10рабочий0.MyObj, e, Nothing, "Тикнул")


        Окно10Кнопка10_Click(Окно10Кнопка10, Nothing)

        Sobyt.Zavershit()
    End Sub
    ''' <summary>
    ''' This menu item lets the user run the same routine as a timer tick on demand.
    ''' </summary>
    Public Sub Окно10Всплывающее_меню1_Пункт20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно10Всплывающее_меню1_Пункт20.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As PropertysSobyt = New PropertysSobyt(Окно10Всплывающее_меню1_Пункт20.MyObj, e, Nothing, "Клик")


        Окно10Кнопка10_Click(Окно10Кнопка10, Nothing)

        Sobyt.Zavershit()
    End Sub
    Public Sub Окно10Всплывающее_меню1_Пункт40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно10Всплывающее_меню1_Пункт40.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As PropertysSobyt = New PropertysSobyt(Окно10Всплывающее_меню1_Пункт40.MyObj, e, Nothing, "Клик")


        ' Restores the main window "Окно1.Окно1" from the tray.
        RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Maximizefromtray()

        Sobyt.Zavershit()
    End Sub
    ''' <summary>
    ''' Creating this menu item runs Окно10Кнопка10_Click once, without waiting for the first tick.
    ''' </summary>
    Public Sub Окно10Всплывающее_меню1_Пункт40_Created(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно10Всплывающее_меню1_Пункт40.Created
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As PropertysSobyt = New PropertysSobyt(Окно10Всплывающее_меню1_Пункт40.MyObj, e, Nothing, "Создание")


        Окно10Кнопка10_Click(Окно10Кнопка10, Nothing)

        Sobyt.Zavershit()
    End Sub

    Public Sub Окно20Окно20_Sizechanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно20Окно20.SizeChanged
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As PropertysSobyt = New PropertysSobyt(Окно20Окно20.MyObj, e, Nothing, "Изменились размеры")


        ' Any resize is snapped back to 335 by 199, which keeps the settings window at one fixed
        ' size.
        RunProj.GetObjFromUniqName("Окно2.Окно2").Props.Height = 199
        RunProj.GetObjFromUniqName("Окно2.Окно2").Props.Width = 335

        Sobyt.Zavershit()
    End Sub
    Public Sub Окно20Окно20_Created(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно20Окно20.Created
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As PropertysSobyt = New PropertysSobyt(Окно20Окно20.MyObj, e, Nothing, "Создание")


        Sobyt.Zavershit()
    End Sub

    Public Sub Окно20Галочка10_Checkedchanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно20Галочка10.CheckedChanged
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As PropertysSobyt = New PropertysSobyt(Окно20Галочка10.MyObj, e, Nothing, "Изменение отметки")


        ' Список1 can be used only while Галочка1 is checked. Enabled is set with the strings "Да"
        ' and "Нет" rather than a Boolean.
        If returnBoolean(RunProj.GetObjFromUniqName("Окно2.Галочка1").Props.Checked) Then
            RunProj.GetObjFromUniqName("Окно2.Список1").Props.Enabled = "Да"
        Else
            RunProj.GetObjFromUniqName("Окно2.Список1").Props.Enabled = "Нет"
        End If

        Sobyt.Zavershit()
    End Sub
    Public Sub Окно20Галочка10_Created(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно20Галочка10.Created
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As PropertysSobyt = New PropertysSobyt(Окно20Галочка10.MyObj, e, Nothing, "Создание")


        ' The initial checkbox and list state comes from the value of "Окно1.фоне", compared
        ' case-insensitively.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.фоне").Props.Value) = UCase("Да")) Then
            RunProj.GetObjFromUniqName("Окно2.Галочка1").Props.Checked = "Да"
            RunProj.GetObjFromUniqName("Окно2.Список1").Props.Enabled = "Да"
        Else
            RunProj.GetObjFromUniqName("Окно2.Список1").Props.Enabled = "Нет"
            RunProj.GetObjFromUniqName("Окно2.Галочка1").Props.Checked = "Нет"
        End If

        Sobyt.Zavershit()
    End Sub

    Public Sub Окно20Браузер10_Documentcompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles Окно20Браузер10.DocumentCompleted
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As PropertysSobyt = New PropertysSobyt(Окно20Браузер10.MyObj, e, Nothing, "Страница загрузилась")


        ' The comparison runs only when "Окно1.Память1" holds "1" and the update key is "Да".
        ' Otherwise a completed page load does nothing.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.Память1").Props.Value) = UCase("1")) Then
            If returnBoolean(UCase(RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck\update")) = UCase("Да")) Then
                ' The value under the key path itself is compared with the browser's Documenttext.
                ' Any difference in the text raises the message, while identical text writes
                ' "Обновлений нет." into Надпись4.
                If returnBoolean(RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck") <> RunProj.GetObjFromUniqName("Окно2.Браузер1").Props.Documenttext) Then
                    RunProj.GetObjFromUniqName("_Полезные объекты._Показать сообщение").Props.Showmessage("Доступна новая версия программы Проверки соединения Интернет! Перейдите на сайт http://downloads.example/IClast.exe для закачки последней версии программы!", "ок", "внимание", "Обновление")
                Else
                    RunProj.GetObjFromUniqName("Окно2.Надпись4").Props.Text = "Обновлений нет."
                End If
            End If
        End If

        Sobyt.Zavershit()
    End Sub

    Public Sub Окно20Кнопка10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Окно20Кнопка10.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As PropertysSobyt = New PropertysSobyt(Окно20Кнопка10.MyObj, e, Nothing, "Клик")


        ' The timer is stopped before settings are written. If Галочка1 is unchecked, it is not
        ' restarted below and stays stopped.
        RunProj.GetObjFromUniqName("Окно1.рабочий").Props.Stop()

        RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck\update") = RunProj.GetObjFromUniqName("Окно2.Галочка2").Props.Checked
        RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck\auto") = RunProj.GetObjFromUniqName("Окно2.Галочка1").Props.Checked
        ' "sec" stores the selected list item as text, and that text later gets "000" appended to
        ' form the interval.
        RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck\sec") = RunProj.GetObjFromUniqName("Окно2.Список1").Props.Selecteditem
        RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck\trans") = RunProj.GetObjFromUniqName("Окно2.Бегунок1").Props.Value

        ' Opacity takes the slider value directly, the same value just stored under "trans".
        RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Opacity = RunProj.GetObjFromUniqName("Окно2.Бегунок1").Props.Value

        If returnBoolean(RunProj.GetObjFromUniqName("Окно2.Галочка1").Props.Checked) Then
            ' The interval is read back from the key written above, so it equals the selected item
            ' followed by "000". Here it is set before Start.
            RunProj.GetObjFromUniqName("Окно1.рабочий").Props.Interval = RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck\sec") & "000"
            RunProj.GetObjFromUniqName("Окно1.рабочий").Props.Start()
        End If

        Sobyt.Zavershit()
    End Sub


End Module

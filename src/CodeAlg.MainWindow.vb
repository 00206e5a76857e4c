' Event handlers for the program's windows, browsers, timers and tray menu, gathered in one
' module. There are two kinds. Framework handlers manage closing, browser status links and tick
' counts for each window. Scripted handlers act on objects looked up by unique name through
' RunProj. A shared proj.isClosing flag links them: disposing a main window sets it and calls
' Application.Exit, so the other windows' FormClosing handlers exit instead of hiding. The
' scripted flow runs from a button click to a page load and then timer ticks, after which the icon
' and label show whether the loaded page contains the marker text.
Option Explicit On
Option Infer Off

#Region " Окно1 "
Partial Module CodeAlg
#Region " Объявление переменных "
#Region " Объявление переменных для проекта? при проверки не носить! "

#End Region

#Region "Объявления переменных"
#End Region


#End Region
    ''' <summary>
    ''' Disposing a window ends the program only when its Mainform property passes DaOrNet. The flag
    ''' is set before Application.Exit so the closing handlers let the remaining windows go instead
    ''' of hiding them.
    ''' </summary>
    Public Sub Окно10Окно10_DisposedEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Окно10.Disposed
        If DaOrNet(Окно10Окно10.Props.Mainform) Then
            proj.isClosing = True
            Application.Exit()
        End If
    End Sub
    Public Sub Окно10Окно10_FormClosingNado(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Окно10Окно10.FormClosing
        ' Forbidclose is checked first and overrides everything else, including a program-wide
        ' exit already under way, because cancelling FormClosing keeps the window open.
        If DaOrNet(Окно10Окно10.Props.Forbidclose) Then
            e.cancel = True
            Exit Sub
        End If
        ' Mainform is compared, ignoring case, with the trans result for "Да". A main window, or
        ' any window once isClosing is set, ends the application. Any other window is only hidden
        ' and its close cancelled, so it can be shown again later.
        If UCase(Окно10Окно10.Props.Mainform) = UCase(trans("Да", False, False, False, False)) Or proj.isClosing Then
            Окно10Окно10.Hide()
            Application.Exit()
        Else
            e.cancel = True
            Окно10Окно10.Hide()
        End If
    End Sub
    Public Sub Окно10Браузер10_StatusTextChangedNado(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Браузер10.StatusTextChanged
        ' The status text is kept as the browser's last link only when it is non-empty and parses
        ' as a relative or absolute URI, so status text that is not an address leaves the previous
        ' link in place.
        If sender.StatusText <> "" AndAlso System.Uri.IsWellFormedUriString(sender.StatusText, System.UriKind.RelativeOrAbsolute) Then
            sender.lastLink = sender.StatusText
        End If
    End Sub
    Public Sub Окно10Браузер10_NewWindowNado(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Окно10Браузер10.NewWindow
        ' Opening a new window is handed to the shared WebBrowser_NewWindowNado handler, together
        ' with the same cancel arguments.
        WebBrowser_NewWindowNado(sender, e)
    End Sub

    ''' <summary>
    ''' Counts ticks on the stopwatch's Props. This runs on the same Tick event as the scripted
    ''' handler further down.
    ''' </summary>
    Public Sub Окно10Секундомер10_TickNado(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Секундомер10.Tick
        Окно10Секундомер10.Props.IntervalCount += 1
    End Sub

    Public Sub Окно10рабочий0_TickNado(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10рабочий0.Tick
        Окно10рабочий0.Props.IntervalCount += 1
    End Sub
    Public Sub Окно20Окно20_DisposedEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно20Окно20.Disposed
        If DaOrNet(Окно20Окно20.Props.Mainform) Then
            proj.isClosing = True
            Application.Exit()
        End If
    End Sub
    ''' <summary>
    ''' Closing follows the same order as for the first window: Forbidclose first, then Mainform or
    ''' isClosing, otherwise hide.
    ''' </summary>
    Public Sub Окно20Окно20_FormClosingNado(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Окно20Окно20.FormClosing
        If DaOrNet(Окно20Окно20.Props.Forbidclose) Then
            e.cancel = True
            Exit Sub
        End If
        If UCase(Окно20Окно20.Props.Mainform) = UCase(trans("Да", False, False, False, False)) Or proj.isClosing Then
            Окно20Окно20.Hide()
            Application.Exit()
        Else
            e.cancel = True
            Окно20Окно20.Hide()
        End If
    End Sub
    Public Sub Окно20Браузер10_StatusTextChangedNado(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно20Браузер10.StatusTextChanged
        If sender.StatusText <> "" AndAlso System.Uri.IsWellFormedUriString(sender.StatusText, System.UriKind.RelativeOrAbsolute) Then
            sender.lastLink = sender.StatusText
        End If
    End Sub
    Public Sub Окно20Браузер10_NewWindowNado(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Окно20Браузер10.NewWindow
        WebBrowser_NewWindowNado(sender, e)
    End Sub

    Public Sub Окно20Секундомер10_TickNado(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно20Секундомер10.Tick
        Окно20Секундомер10.Props.IntervalCount += 1
    End Sub
    ''' <summary>
    ''' The helper-objects window uses the same dispose and close rules, so it too can act as a main
    ''' window or hide on close.
    ''' </summary>
    Public Sub _Полезные_объекты0_Полезные_объекты0_DisposedEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Полезные_объекты0_Полезные_объекты0.Disposed
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.Mainform) Then
            proj.isClosing = True
            Application.Exit()
        End If
    End Sub
    Public Sub _Полезные_объекты0_Полезные_объекты0_FormClosingNado(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles _Полезные_объекты0_Полезные_объекты0.FormClosing
        If DaOrNet(_Полезные_объекты0_Полезные_объекты0.Props.Forbidclose) Then
            e.cancel = True
            Exit Sub
        End If
        If UCase(_Полезные_объекты0_Полезные_объекты0.Props.Mainform) = UCase(trans("Да", False, False, False, False)) Or proj.isClosing Then
            _Полезные_объекты0_Полезные_объекты0.Hide()
            Application.Exit()
        Else
            e.cancel = True
            _Полезные_объекты0_Полезные_объекты0.Hide()
        End If
    End Sub
    Public Sub Окно10Окно10_Sizechanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно10Окно10.SizeChanged
        ' Each scripted handler returns at once while RunProj.isINITIALIZATED is true. Otherwise
        ' it runs its actions between creating a PropertysSobyt for the event and calling
        ' Zavershit.
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As New PropertysSobyt(Окно10Окно10.MyObj, e, Nothing, "Изменились размеры")
        ' Any resize is answered by setting the window back to 183 by 63, which keeps its size
        ' fixed.
        RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Width = 183

        RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Height = 63
        Sobyt.Zavershit()
    End Sub

    Public Sub Окно10Окно10_Created(sender As Object, e As System.EventArgs) Handles Окно10Окно10.Created
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As New PropertysSobyt(Окно10Окно10.myobj, e, Nothing, "Создание")
        ' On creation the window takes the icon pic3 and is shown in the tray.
        RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Icon = "data\pic3.ico"
        RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Showintray = "Да"
        Sobyt.Zavershit()
    End Sub
    Public Sub Окно10Окно10_Doubleclicktray(sender As Object, e As System.EventArgs) Handles Окно10Окно10.DoubleClickTray
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As New PropertysSobyt(Окно10Окно10.myobj, e, Nothing, "Двойной клик по трею")

        ' A double click on the tray icon brings the window back from the tray.
        RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Maximizefromtray()
        Sobyt.Zavershit()
    End Sub
    Public Sub Окно10Окно10_Formclosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Окно10Окно10.FormClosing
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As New PropertysSobyt(Окно10Окно10.myobj, e, Nothing, "Закрытие окна")

        ' Runs on the same FormClosing event as the handler above, so a close also minimizes the
        ' window to the tray.
        RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Minimizetotray()
        Sobyt.Zavershit()
    End Sub
    Public Sub Окно10Надпись10_Created(sender As Object, e As System.EventArgs) Handles Окно10Надпись10.Created
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As New PropertysSobyt(Окно10Надпись10.myobj, e, Nothing, "Создание")

        ' Both fields are filled from values under the current user's registry branch, read
        ' through the registry helper object.
        RunProj.GetObjFromUniqName("Окно1.фоне").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck\auto")
        RunProj.GetObjFromUniqName("Окно1.сек").Props.Value = RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck\sec")
        Sobyt.Zavershit()
    End Sub
    Public Sub Окно10Кнопка10_Click(sender As Object, e As System.EventArgs) Handles Окно10Кнопка10.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As New PropertysSobyt(Окно10Кнопка10.myobj, e, Nothing, "Клик")

        RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Icon = "data\pic4.ico"
        ' Setting переменная to "1" arms the check in the Tick handler. It is set before the timer
        ' starts, so the first tick already examines the page.
        RunProj.GetObjFromUniqName("Окно1.переменная").Props.Value = "1"
        RunProj.GetObjFromUniqName("Окно1.Браузер1").Props.Enabled = "Да"
        RunProj.GetObjFromUniqName("Окно1.Надпись2").Props.Text = "..."

        ' The page is requested before the stopwatch starts. Each tick then reads whatever
        ' DocumentText the browser holds at that moment.
        RunProj.GetObjFromUniqName("Окно1.Браузер1").Props.Url = "http://connect-check.example/connect.php"

        RunProj.GetObjFromUniqName("Окно1.Секундомер1").Props.Start()

        Sobyt.Zavershit()
    End Sub
    Public Sub Окно10Рисунок10_Click(sender As Object, e As System.EventArgs) Handles Окно10Рисунок10.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As New PropertysSobyt(Окно10Рисунок10.myobj, e, Nothing, "Клик")

        ' Clicking the picture makes the second window visible.
        RunProj.GetObjFromUniqName("Окно2.Окно2").Props.Visible = "Да"

        Sobyt.Zavershit()
    End Sub
    Public Sub Окно10Секундомер10_Tick(sender As Object, e As System.EventArgs) Handles Окно10Секундомер10.Tick
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As New PropertysSobyt(Окно10Секундомер10.myobj, e, Nothing, "Тикнул")

        ' A tick does nothing until the button has set переменная to "1". The comparison ignores
        ' case.
        If returnBoolean(UCase(RunProj.GetObjFromUniqName("Окно1.переменная").Props.Value) = UCase("1")) Then
            ' A nonzero result from Indexofignorecase for the marker "active!!" counts as found:
            ' the label shows ДА with icon pic1, otherwise НЕТ with icon pic2. A page that does
            ' not yet contain the marker shows НЕТ until a later tick finds it.
            If returnBoolean(RunProj.GetObjFromUniqName("_Полезные объекты._Текст").Props.Indexofignorecase(RunProj.GetObjFromUniqName("Окно1.Браузер1").Props.Documenttext, "active!!", 1) <> 0) Then
                RunProj.GetObjFromUniqName("Окно1.Надпись2").Props.Text = "ДА"
                RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Icon = "data\pic1.ico"
            Else
                RunProj.GetObjFromUniqName("Окно1.Надпись2").Props.Text = "НЕТ"
                RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Icon = "data\pic2.ico"
            End If
        End If
        Sobyt.Zavershit()
    End Sub



    Public Sub Окно10Всплывающее_меню1_Пункт10_Click(sender As Object, e As System.EventArgs) Handles Окно10Всплывающее_меню1_Пункт10.Click
        If RunProj.isINITIALIZATED Then Exit Sub
        Dim Sobyt As New PropertysSobyt(Окно10Всплывающее_меню1_Пункт10.myobj, e, Nothing, "Клик")

        ' Tray display is turned off, then End stops the whole program at once, so the lines after
        ' it in this handler do not run.
        RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Showintray = "Нет"
        End
        Sobyt.Zavershit()
    End Sub

End Module




#End Region

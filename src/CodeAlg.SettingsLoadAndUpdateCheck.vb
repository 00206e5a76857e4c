' Restores saved settings when controls are created, reading registry values under one key path,
' and runs an update check through the Окно2.Секундомер1 timer. Creating Окно20Галочка20 or
' clicking Окно20Надпись40 starts that timer. On each tick two "yes" checks are made; once both
' hold, the handler sets Окно2.Браузер1's Url, sets Окно1.Память1 to "1" and stops the timer, so
' ticks repeat until then. Every handler returns at once when RunProj.isINITIALIZATED is true, and
' otherwise does its work between creating a PropertysSobyt and calling its Zavershit.
' MySplitStruct holds three public arrays: splits, texts and indexes.
Partial Module CodeAlg
#Region " Объявляем объекты "
#End Region
#Region " Свойства объектов "
Private Sub Окно20Кнопка10_Created(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно20Кнопка10.Created
	If RunProj.isINITIALIZATED Then Exit Sub

	Dim Sobyt As New PropertysSobyt(Окно20Кнопка10.MyObj, e, , "Создание")

	RunProj.GetObjFromUniqName("Окно2.Список1").Props.Selecteditem _
= RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck\sec")

	Sobyt.Zavershit()

End Sub
Private Sub Окно20Бегунок10_Created(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно20Бегунок10.Created
	If RunProj.isINITIALIZATED Then Exit Sub

	Dim Sobyt As New PropertysSobyt(Окно20Бегунок10.MyObj, e, , "Создание")

	' The same "trans" registry value is written to both the window opacity and the slider, so
	' both start from one stored value.
	RunProj.GetObjFromUniqName("Окно1.Окно1").Props.Opacity _
= RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck\trans")

	RunProj.GetObjFromUniqName("Окно2.Бегунок1").Props.Value _
	= RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck\trans")

	Sobyt.Zavershit()

End Sub
Private Sub Окно20Галочка20_Created(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно20Галочка20.Created
	If RunProj.isINITIALIZATED Then Exit Sub

	Dim Sobyt As New PropertysSobyt(Окно20Галочка20.MyObj, e, , "Создание")

	RunProj.GetObjFromUniqName("Окно2.Секундомер1").Props.Start()

	Sobyt.Zavershit()

End Sub
#End Region
#Region " Проверка обновлений "
Private Sub Окно20Секундомер10_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно20Секундомер10.Tick
	If RunProj.isINITIALIZATED Then Exit Sub

	Dim Sobyt As New PropertysSobyt(Окно20Секундомер10.MyObj, e, , "Тикнул")

	' Both sides of each comparison go through UCase, so "да", "Да" and "ДА" all match. If either
	' check fails, the timer keeps running and the check is retried on the next tick.
	If returnBoolean( UCase( RunProj.GetObjFromUniqName("Окно1.Надпись2").Props.Text ) = UCase("ДА") ) Then

		If returnBoolean( UCase( RunProj.GetObjFromUniqName("_Полезные объекты._Реестр").Props.Key("HKEY_CURRENT_USER\Software\RalbeBex\InternetCheck\update") ) = UCase("Да") ) Then

			RunProj.GetObjFromUniqName("Окно2.Браузер1").Props.Url _
= "http://update.example/IntCheVer.html"

			RunProj.GetObjFromUniqName("Окно1.Память1").Props.Value = "1"

			RunProj.GetObjFromUniqName("Окно2.Секундомер1").Props.Stop()

		End If

	End If

	Sobyt.Zavershit()

End Sub
#End Region
Private Sub Окно20Надпись40_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Окно20Надпись40.Click
	If RunProj.isINITIALIZATED Then Exit Sub

	Dim Sobyt As New PropertysSobyt(Окно20Надпись40.MyObj, e, , "Клик")

	' Interval is set before Start, so the timer runs with this interval from its first tick.
	RunProj.GetObjFromUniqName("Окно2.Секундомер1").Props.Interval = "1000"

	RunProj.GetObjFromUniqName("Окно2.Секундомер1").Props.Start()

	Sobyt.Zavershit()

End Sub
End Module

Public Structure MySplitStruct

	Sub New(ByVal splits() As String, ByVal texts() As String)

		splity = splits
		texty = texts

	End Sub

	''' <summary>
	''' The Boolean is never read. This overload leaves splity unset and gives indexy the single
	''' index 0.
	''' </summary>
	Sub New(ByVal nennuzhnaya_peremennaya As Boolean, ByVal ParamArray texts() As String)

		texty = texts
		indexy = New Int32() {0}

	End Sub

	Sub New(ByVal splits() As String, ByVal texts() As String, ByVal indexs() As Int32)

		splity = splits
		texty = texts
		indexy = indexs

	End Sub

	''' <summary>
	''' Wraps one text as a one-element texty, with splity set to the string form of 0 and indexy
	''' set to {0}.
	''' </summary>
	Sub New(ByVal texts As String)

		splity = New String() {CStr(0)}
		texty = New String() {texts}
		indexy = New Int32() {0}

	End Sub


	Public splity() As String
	Public texty() As String
	Public indexy() As Int32

End Structure

' Lets the user browse, add, edit and delete places in the table held by DtLocations, through the
' shared view dvLocations, and publish the chosen place as a CSS.PlaceProperties. RefreshDataView
' sorts and filters the view, and RefreshBinding ties the list and text boxes to it. SelRowIndex
' links the steps: selection, SignRow and the edit dialog set it, and SetSP, delete and edit read
' it. Editing goes through FrmEditLocation: the row is copied into the form, then back if the
' dialog is accepted. DtLocations.AcceptChanges is called after each edit, and
' frmMain.UpdatePlacesDataSet is called on save.
Imports Zmanim_Info_2013

Public Class ucLocationsList
	Private NoEvents As Boolean = True
	''' <summary>
	''' Index into the sorted, filtered dvLocations, not into DtLocations; -1 when SignRow finds no
	''' match.
	''' </summary>
	Private SelRowIndex As Int16
	''' <summary>
	''' Must be assigned through prLocation before SetSP runs, since SetSP writes into it without
	''' creating it.
	''' </summary>
	Private myLocation As CSS.PlaceProperties

    Public Event Location_Changed()

	Public Property prLocation As Zmanim_Info_2013.CSS.PlaceProperties
		Get
			Return myLocation
		End Get
		Set(ByVal value As Zmanim_Info_2013.CSS.PlaceProperties)
			myLocation = value
		End Set
	End Property
	''' <summary>
	''' Sorting by English is required, not cosmetic: SignRow's dvLocations.Find searches the sort
	''' key, so it finds rows only by English name. The filter shows only Israel rows when the
	''' licence is set, and all other rows when it is not.
	''' </summary>
	Public Sub RefreshDataView()
		' for show and edit places
		Dim iL As Boolean = True
		dvLocations = DtLocations.DefaultView
		dvLocations.Sort = "English"
		If Not pSettings.IsraelLicence Then
			dvLocations.RowFilter = "Region <> 'Israel'"

		ElseIf pSettings.IsraelLicence = iL Then
			dvLocations.RowFilter = "Region = 'Israel'"

		End If
	End Sub
	Public Sub RefreshBinding()

		Try
            ' When dvLocations is still Nothing or empty, nothing is bound and the controls stay
            ' unbound.
            If dvLocations Is Nothing Then
                Exit Sub
            End If

            If dvLocations.Count = 0 Then
                Exit Sub
            End If
            Dim UpdMode As DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
			RefreshDataView()

			lstEngLocationsNames.DataSource = dvLocations
			lstEngLocationsNames.DisplayMember = "English"

			' Each Clear is needed because adding a second binding to the same Text property
			' throws; OnPropertyChanged pushes every keystroke into the view.
			txtEditEngName.DataBindings.Clear()
			txtEditEngName.DataBindings.Add(New Binding("Text", dvLocations, "English", True, UpdMode))

			TxtLatitude.DataBindings.Clear()
			TxtLatitude.DataBindings.Add(New Binding("Text", dvLocations, "Latitude", True, UpdMode))

			TxtLongitude.DataBindings.Clear()
			TxtLongitude.DataBindings.Add(New Binding("Text", dvLocations, "Longitude", True, UpdMode))

			TxtTimeZone.DataBindings.Clear()
			TxtTimeZone.DataBindings.Add(New Binding("Text", dvLocations, "TimeZone", True, UpdMode))

			txtRegion.DataBindings.Clear()
			txtRegion.DataBindings.Add(New Binding("Text", dvLocations, "Region", True, UpdMode))

			txtAltitude.DataBindings.Clear()
			txtAltitude.DataBindings.Add(New Binding("Text", dvLocations, "PlaceHeight", True, UpdMode))

            txtCandlesLight.DataBindings.Clear()
            txtCandlesLight.DataBindings.Add(New Binding("Text", dvLocations, "Candle_Light_Time", True, UpdMode))
        Catch ex As Exception
            Dim a = ex
        End Try
	End Sub
	Public Sub New()
		MyBase.New()


		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		RefreshBinding()
	End Sub
	Private Sub ucLocationsList_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
		NoEvents = False
		' Selects the row whose English name matches the main form's current place.
		Me.SignRow(frmMain.prLocation.EngName)
		tsbIsrael.Checked = pSettings.IsraelLicence

	End Sub
	Private Sub BtnSavePlaceFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSavePlaceFile.Click
		DtLocations.AcceptChanges()
		frmMain.UpdatePlacesDataSet()
	End Sub
	Private Sub BtnNewPlace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNewPlace.Click
		' add new place
		Dim drv As DataRowView
		' EndEdit commits the defaulted row into the sorted view, so SignRow can find "New Name"
		' and select it. Passing EditMode False makes a cancelled dialog delete the new row.
		drv = dvLocations.AddNew
		SetDefaultLocation(drv)
		drv.EndEdit()
		SignRow(CStr(drv.Item("English")))
		' edit it
		Dim EditMode As Boolean = False

		EditEvent_Sub(EditMode)
	End Sub
	''' <summary>
	''' Returns a detached row that is not yet in Dt; Region is left unset. If a column is missing,
	''' the exception is swallowed and the partly filled row is returned.
	''' </summary>
	Public Function GetDefaultLocationRow(ByVal Dt As DataTable) As DataRow
		Dim DR As DataRow = Dt.NewRow
		Try
			With DR
				.Item("PlaceHeight") = 0
				.Item("Latitude") = 0
				.Item("Longitude") = 0
				.Item("TimeZone") = 0
				.Item("English") = "New Name"
				.Item("Hebrew") = "מקום חדש"
				.Item("Consider_Height_On_Sunset") = False
                .Item("Candle_Light_Time") = 20
            End With
        Catch ex As Exception
            Dim a = ex
        End Try
        Return DR
    End Function
	''' <summary>
	''' Unlike GetDefaultLocationRow, this also sets Region, to one that the shown list holds
	''' ("Israel" or "Else", see RefreshDataView), and Candle_Light_Time defaults to 20 minutes
	''' before sunset.
	''' </summary>
	Public Sub SetDefaultLocation(ByRef drv As DataRowView)
		Try
			With drv
				.Item("Region") = If(pSettings.IsraelLicence, "Israel", "Else")
				.Item("PlaceHeight") = 0
				.Item("Latitude") = 0
				.Item("Longitude") = 0
				.Item("TimeZone") = 0
				.Item("English") = "New Name"
				.Item("Hebrew") = "מקום חדש"
				.Item("Consider_Height_On_Sunset") = False
                .Item("Candle_Light_Time") = 20
            End With
        Catch ex As Exception
            Dim a = ex
        End Try
    End Sub
	Private Sub BtnDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDeleteItem.Click

		If MsgBox("Delete Location !", MsgBoxStyle.YesNo, lstEngLocationsNames.Text) = MsgBoxResult.Yes Then

			' The list is bound to the same view, so its SelectedIndex is also a view index.
			dvLocations.Delete(lstEngLocationsNames.SelectedIndex)

		End If
	End Sub
	Private Sub lstEngLocationsNames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstEngLocationsNames.SelectedIndexChanged
		' Only user selection counts here; programmatic changes go through SignRow, which sets
		' SelRowIndex itself.
		If Not lstEngLocationsNames.Focused Then
			Exit Sub
		End If
		SelRowIndex = CShort(lstEngLocationsNames.SelectedIndex)

	End Sub
	''' <summary>
	''' -1 hides the properties panel. Val reads the leading number and gives 0 for non-numeric
	''' text, e.g. "31.7x" gives 31.7. Location_Changed is then raised for listeners.
	''' </summary>
	Private Sub SetSP(ByVal SelectIndex As Int16)
		If SelectIndex = -1 Then
			pnlProperties.Visible = False
			Exit Sub
       End If

        pnlProperties.Visible = True

		Dim drv As DataRowView = dvLocations.Item(SelectIndex)
		Me.myLocation.EngName = drv.Item("English").ToString
		myLocation.HebName = drv.Item("Hebrew").ToString
        myLocation.Candle_Light_Time = CInt(Val(drv.Item("Candle_Light_Time").ToString))
		myLocation.iHeight = CInt(Val(drv.Item("PlaceHeight").ToString))
		myLocation.nLatitude = CSng(Val(drv.Item("Latitude").ToString))
		myLocation.nLongitude = CSng(Val(drv.Item("Longitude").ToString))
		myLocation.nTimeZone = CSng(Val(drv.Item("TimeZone").ToString))
		myLocation.sRegion = drv.Item("Region").ToString
        RaiseEvent Location_Changed()
    End Sub
	Private Sub tsbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEdit.Click
		Dim EditMode As Boolean = True
		EditEvent_Sub(EditMode)
	End Sub
	Private Sub EditEvent_Sub(ByVal EditMode As Boolean)

		If SelRowIndex < 0 Then
			Beep()
			Exit Sub
		End If

		If lstEngLocationsNames.SelectedIndex > dvLocations.Count - 1 Then
			Exit Sub
		End If


		With FrmEditLocation
			Me.BindDataRowViewToForm(dvLocations(SelRowIndex))
			' IsOkExit is reset before the modal dialog, so only an explicit OK in FrmEditLocation
			' sets it true.
			.IsOkExit = False 'Do not update on escape
			.TopMost = True

			.ShowDialog()

			If Not .IsOkExit And Not EditMode Then
				' cancel add new place
				dvLocations.Item(SelRowIndex).Delete()

				DtLocations.AcceptChanges()
				Exit Sub
			End If


			' Only a cancelled add deletes its row; otherwise the form is written back. A rename
			' can move the row in the English sort, so selection is found again by the edited
			' name.
			Me.BindDataRowView_From_Form(dvLocations(SelRowIndex)) ' save row change
			DtLocations.AcceptChanges()
			RefreshBinding()
			Dim icnt As Int16 = CShort(dvLocations.Count)
			If icnt > 0 Then
				SignRow(.txtEditEngName.Text)
			End If
			SelRowIndex = CShort(lstEngLocationsNames.SelectedIndex)

		End With
	End Sub
	Private Sub SignRow(ByVal str As String)
		' A Find result of -1 leaves the list selection unchanged, but SelRowIndex becomes -1, so
		' a later edit beeps.
		SelRowIndex = CShort(dvLocations.Find(str))
		If SelRowIndex = -1 Then
			Exit Sub
		End If
		lstEngLocationsNames.SelectedIndex = SelRowIndex
	End Sub
	''' <summary>
	''' Each string is converted to the column's type on assignment. Hebrew and Candle_Light_Time
	''' are not written back.
	''' </summary>
	Private Sub BindDataRowView_From_Form(ByRef Drv As DataRowView)
		With FrmEditLocation
			Drv.Item("English") = .txtEditEngName.Text
			Drv.Item("Latitude") = .TxtLatitude.Text
			Drv.Item("Longitude") = .TxtLongitude.Text
			Drv.Item("TimeZone") = .TxtTimeZone.Text
			Drv.Item("Region") = .CmbRegion.Text
			Drv.Item("PlaceHeight") = .txtAltitude.Text
			Drv.EndEdit()
		End With
	End Sub
	Private Sub BindDataRowViewToForm(ByVal Drv As DataRowView)
		With FrmEditLocation
			.txtEditEngName.Text = Drv.Item("English").ToString
			.TxtLatitude.Text = Drv.Item("Latitude").ToString
			.TxtLongitude.Text = Drv.Item("Longitude").ToString
			.TxtTimeZone.Text = Drv.Item("TimeZone").ToString
			.CmbRegion.Text = Drv.Item("Region").ToString
			.txtAltitude.Text = Drv.Item("PlaceHeight").ToString
		End With
	End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Loads the row last recorded in SelRowIndex into myLocation.
        SetSP(SelRowIndex)
    End Sub

    Private Sub tsbIsrael_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbIsrael.Click
        ' RefreshDataView reuses the same DefaultView object, so the bound list shows the new
        ' filter without rebinding.
        pSettings.IsraelLicence = tsbIsrael.Checked
        RefreshDataView()
    End Sub
End Class

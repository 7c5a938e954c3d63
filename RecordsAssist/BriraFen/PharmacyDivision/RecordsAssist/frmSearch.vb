Imports System.ComponentModel

Namespace BriraFen.PharmacyDivision.RecordsAssist

	Public Class frmSearch

		Public Sub New()
			MyBase.New()

			'This call is required by the Windows Form Designer.
			InitializeComponent()

			'Add any initialization after the InitializeComponent() call

		End Sub

		Private tblPatients As DataTable
		' -1 until a row is chosen, so closing the window without a button chooses no one.
		Private m_lngRowID As Long = -1

		Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		End Sub

		Public ReadOnly Property rowID() As Long
			Get
				Return m_lngRowID
			End Get
		End Property

		Public WriteOnly Property patientDataSet() As DataSet
			Set(ByVal Value As DataSet)
				' Only the table named "Patients" is bound to the grid.
				tblPatients = Value.Tables("Patients")
				With grdPatients
					.DataSource = tblPatients
					.Refresh()

					.ReadOnly = True
				End With
			End Set
		End Property

		Private Sub grdPatients_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPatients.DoubleClick
			' The grid's current row index, read by the caller through rowID.
			m_lngRowID = grdPatients.CurrentRowIndex
			' Closing a dialog keeps the form and m_lngRowID alive for the caller to read rowID.
			Me.Close()
		End Sub

		Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
			' -1 tells the caller no record was chosen.
			m_lngRowID = -1
			Me.Close()
		End Sub

		Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
			m_lngRowID = grdPatients.CurrentRowIndex
			Me.Close()
		End Sub

	End Class

End Namespace

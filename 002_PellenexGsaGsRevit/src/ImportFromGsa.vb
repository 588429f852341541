Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports System.Windows.Forms
Imports System.IO

<Transaction(TransactionMode.Manual)> _
<Regeneration(RegenerationOption.Manual)> _
<Journaling(JournalingMode.NoCommandData)> _
Public Class ImportFromGsa
    Implements IExternalCommand

#Region "Private Member Varibles"
    Public m_revitObj As Autodesk.Revit.UI.UIApplication = Nothing
#End Region

    Function Execute(ByVal commandData As ExternalCommandData, _
            ByRef message As String, ByVal elements As ElementSet) _
            As Result Implements IExternalCommand.Execute

        m_revitObj = commandData.Application
        Dim doc As Autodesk.Revit.DB.Document = m_revitObj.ActiveUIDocument.Document

        ' One transaction spans both dialogs, so whatever the import changes is a single undo
        ' step.
        Using trans As New Transaction(doc, "Import From GSA")
            trans.Start()
            Dim answer = System.Windows.Forms.MessageBox.Show("This operation will modify the GSA file to write synchronisation data. Do you wish to continue?", "Warning", MessageBoxButtons.YesNo)
            Select Case answer
                Case DialogResult.Yes
                Case DialogResult.No
                    ' Leaving the Using block without Commit discards the transaction, so nothing
                    ' is changed.
                    Return Autodesk.Revit.UI.Result.Cancelled
            End Select


            Dim createForm As New ImportFromGsaForm(False)
            Try
                createForm.m_revitObj = m_revitObj
                createForm.ShowDialog()

                ' Any result other than OK closes the GSA file before cancelling.
                If (createForm.DialogResult <> DialogResult.OK) Then
                    createForm.CloseGsa()
                    Return Autodesk.Revit.UI.Result.Cancelled
                End If
                Using log As ImportFromGsaLogForm = New ImportFromGsaLogForm(m_revitObj, createForm)
                    log.ShowDialog()
                End Using
            Catch ex As Exception
                ' After a failure the GSA file is closed and the transaction is discarded without
                ' a commit.
                createForm.CloseGsa()
                message = ex.Message
                Return Autodesk.Revit.UI.Result.Failed
            Finally
                createForm.Dispose()
            End Try

            trans.Commit()

            Return Autodesk.Revit.UI.Result.Succeeded
        End Using

    End Function

End Class   ' class

Imports System.Windows.Forms
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.NoCommandData)> _
Public Class ExportToGsa
    Implements IExternalCommand

    Public m_revitObj As Autodesk.Revit.UI.UIApplication = Nothing

    ''' <summary>
    ''' This method is called by Revit Structure immediately after the user selects this command from the addin menu.
    ''' <returns>The return status of the command</returns>
    ''' </summary>
    Public Function Execute(ByVal commandData As ExternalCommandData, _
                            ByRef message As String, _
                            ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        m_revitObj = commandData.Application

        ' Manual transaction mode means the command opens its own transaction; model changes made
        ' during the export are kept only on Commit.
        Using trans As New Transaction(m_revitObj.ActiveUIDocument.Document, "Export to GSA")
            trans.Start()

            m_revitObj.Application.GetLibraryPaths()

            Using MainForm As New ExportToGsaForm(Me)
            Try
                MainForm.ShowDialog()
            Catch ex As Exception
                message = MainForm.Text & " - failed."
                ' Returning here skips Commit, so disposing the started transaction rolls back any
                ' changes.
                Return Result.Failed
            End Try

            ' The export runs only if the settings dialog was confirmed; otherwise nothing changes
            ' and the transaction still commits.
            If MainForm.m_bDo = True Then
                Using LogForm As New ExportToGsaLogForm(m_revitObj, MainForm)
                LogForm.Text = "Export to GSA - Log: " & MainForm.m_sLogFileName
                Try
                    LogForm.ShowDialog()
                Catch ex As Exception
                    MessageBox.Show("Export failed")
                    ' Revit shows this message because the command returns Failed.
                    message = ex.Message & ". " & LogForm.Text & " - failed."
                    Return Result.Failed
                End Try
                End Using

            End If
            End Using

            trans.Commit()
        End Using

        Return Result.Succeeded

    End Function

End Class

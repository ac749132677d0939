' A user control that edits the location of a manufacturer's Util database. Open shows the path
' taken from the manufacturer's stored connection string, and the user may browse for util.dbc.
' Validate builds a FoxPro connection string from the path, tests it, and writes it back to the
' same ManufacturerContainer only on success. Open must therefore run before a non-empty path is
' validated.
Imports RalmeNix.Documents.Configuration

Public Class UtilDatabaseControl
   Inherits System.Windows.Forms.UserControl
   ''' <summary>
   ''' Assigned by Open and later updated in place by Validate.
   ''' </summary>
   Private Manufacturer As ManufacturerContainer


#Region " Web Form Designer Generated Code "

   Public Sub New()
      MyBase.New()
      InitializeComponent()
   End Sub

#End Region

   ''' <summary>
   ''' Rebuilt from the text box on every read, so it always reflects the current edit.
   ''' </summary>
   Public ReadOnly Property ConnectionString() As String
      Get
         Try
            Return DatabaseFunctions.CreateFoxProDBConnection(txtUtilPath.Text)
         Catch ex As Exception
            Throw New BCException("Failure in ConnectionString property.", ex)
         End Try
      End Get
   End Property


   Public Sub Open(ByRef Mfg As ManufacturerContainer)
      Try
         Manufacturer = Mfg
         If Manufacturer.UtilConnectionString <> "" Then
            ' GetServer reduces the stored connection string to the value shown in the path box;
            ' an empty stored string leaves the box blank.
            txtUtilPath.Text = DatabaseFunctions.GetServer(Manufacturer.UtilConnectionString)
         Else
            txtUtilPath.Text = ""
         End If
      Catch ex As Exception
         Throw New BCException("Failure opening User Ctrl.", ex)
      End Try
   End Sub


   Public Function Validate() As Boolean
      Try
         Me.Cursor = Cursors.AppStarting
         ValidationPanel.Visible = True
         lblValidation.Update()
         ProgressBar1.Value = 1
         ProgressBar1.Maximum = 2
         ProgressBar1.Update()
         lblUtilPath.Text = txtUtilPath.Text
         lblUtilPath.Update()
         ' Validate is the function's return variable; it starts True and any failing branch sets
         ' it False.
         Validate = True
         lblValidationSummary.Visible = False
         If txtUtilPath.Text <> "" Then
            Try
               DatabaseFunctions.TestFoxProDBConnection(ConnectionString)
            Catch ex As System.Exception
               lblValidationSummary.Text = "Error: "
               ' Walks the inner exception chain, adding one message per line.
               While Not ex Is Nothing
                  lblValidationSummary.Text &= ex.Message + ControlChars.CrLf
                  ex = ex.InnerException
               End While
               ' Trim drops the trailing CrLf, so this substitution happens only when the chain
               ' holds exactly that one message.
               If lblValidationSummary.Text.Trim = "Error: Feature is not available." Then
                  lblValidationSummary.Text = "Error: Util path is required."
               End If
               Validate = False
               lblValidationSummary.Visible = True
               ValidationPanel.Visible = False
            End Try
            If Validate = True Then
               ' Reads ConnectionString again, and Manufacturer must have been set by Open.
               Manufacturer.UtilConnectionString = ConnectionString
            End If
            ValidationPanel.Visible = False
            Me.Cursor = Cursors.Default
         Else
            ' An empty path fails immediately, without a connection test.
            lblValidationSummary.Text = "Error: Util path is required"
            Validate = False
            lblValidationSummary.Visible = True
            ValidationPanel.Visible = False
            Me.Cursor = Cursors.Default
         End If


      Catch ex As Exception
         Throw New BCException("Failure validating.", ex)
      End Try
   End Function

   Private Sub btnLoadUtil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadUtil.Click
      Try
         ' The dialog opens at the current path text; RestoreDirectory puts the process working
         ' directory back after the dialog closes.
         OpenFileDialog1.InitialDirectory = txtUtilPath.Text
         OpenFileDialog1.FileName = "util.dbc"
         OpenFileDialog1.Filter = "ValvaTia Util Database (util.dbc)|util.dbc"
         OpenFileDialog1.Title = "ValvaTia Util Database"
         OpenFileDialog1.RestoreDirectory = True
         If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtUtilPath.Text = OpenFileDialog1.FileName
         End If
      Catch ex As Exception
         ' The error is published rather than rethrown, so the click handler never propagates an
         ' exception.
         Publisher.Publish(New BCException("Failure in btn load util event.", ex))
      End Try
   End Sub

End Class

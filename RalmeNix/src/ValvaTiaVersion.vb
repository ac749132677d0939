' Lets the user pick one ValvaTia version from eight radio buttons and keeps the choice on a
' ManufacturerContainer. Open stores the container, clears every button and checks the one
' matching its ValvaTiaVersion code. Validate later writes the checked button's code back to the
' same container, using the same button-to-code pairs as Open.
Imports Microsoft.VisualBasic
Imports PELNOTORGateway = RalmeNix.Documents.Configuration

''' <summary>
''' Wizard page for choosing the installed ValvaTia version, which is stored on the object passed to
''' Open.
''' </summary>
Public Class ValvaTiaVersion
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region "Opening/Validating/Saving"

    ''' <summary>
    ''' Set by Open and written by Validate. If Validate runs before Open with a button checked, the
    ''' null reference is rethrown as a BCException; with no button checked, Validate just returns
    ''' False.
    ''' </summary>
    Dim Manufacturer As PELNOTORGateway.ManufacturerContainer

    Public Sub Open(ByVal Mfg As PELNOTORGateway.ManufacturerContainer)
        Try
            Manufacturer = Mfg

            ' Clearing all eight first stops a button from an earlier Open staying checked when
            ' the control is reopened with another container.
            btn3.Checked = False
            btn4.Checked = False
            btn5.Checked = False
            btn55.Checked = False
            btn6.Checked = False
            btn7.Checked = False
            btn75.Checked = False
            btn751.Checked = False

            ' The default is written into the container itself, so a missing version becomes "600"
            ' for the caller even if Validate never runs.
            If Manufacturer.ValvaTiaVersion Is Nothing Then Manufacturer.ValvaTiaVersion = "600"
            ' A code outside the eight, such as "800", leaves every button cleared, so Validate
            ' returns False until the user picks one.
            Select Case Manufacturer.ValvaTiaVersion
                Case "320"
                    btn3.Checked = True
                Case "400"
                    btn4.Checked = True
                Case "500"
                    btn5.Checked = True
                Case "550"
                    btn55.Checked = True
                Case "600"
                    btn6.Checked = True
                Case "700"
                    btn7.Checked = True
                Case "750"
                    btn75.Checked = True
                Case "751"
                    btn751.Checked = True
            End Select

        Catch ex As Exception
            Throw New BCException("Failure opening User Ctrl.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False and leaves ValvaTiaVersion unchanged when no button is checked. The buttons
    ''' share Panel1, so at most one is checked.
    ''' </summary>
    Public Function Validate() As Boolean
        Dim Valid As Boolean
        Try
            Valid = False
            If btn3.Checked Then
                Manufacturer.ValvaTiaVersion = "320"
                Valid = True
            ElseIf btn4.Checked Then
                Manufacturer.ValvaTiaVersion = "400"
                Valid = True
            ElseIf btn5.Checked Then
                Manufacturer.ValvaTiaVersion = "500"
                Valid = True
            ElseIf btn55.Checked Then
                Manufacturer.ValvaTiaVersion = "550"
                Valid = True
            ElseIf btn6.Checked Then
                Manufacturer.ValvaTiaVersion = "600"
                Valid = True
            ElseIf btn7.Checked Then
                Manufacturer.ValvaTiaVersion = "700"
                Valid = True
            ElseIf btn75.Checked Then
                Manufacturer.ValvaTiaVersion = "750"
                Valid = True
            ElseIf btn751.Checked Then
                Manufacturer.ValvaTiaVersion = "751"
                Valid = True
            End If

        Catch ex As Exception
            ' Errors are rethrown wrapped, so the caller gets a BCException rather than False.
            Throw New BCException("Failure validating.", ex)
        End Try
        Return Valid
    End Function

#End Region

End Class

' Shows every manufacturer ID from a configuration gateway in a list box, picks one to preselect,
' and maps the chosen ID back to its manufacturer container. Open must run first because it stores
' the gateway that GetManufacturer searches, and both wrap any failure in BCException.
Option Explicit On


<System.Runtime.InteropServices.ComVisible(False)> _
Public Class Manufacturers
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Nothing until Open assigns it.
    ''' </summary>
    Dim Configuration As RalmeNix.Documents.Configuration.Gateway

    Public Sub Open(ByRef Mfg As RalmeNix.Documents.Configuration.ManufacturerContainer, _
                    ByVal Config As RalmeNix.Documents.Configuration.Gateway)
        Try
            Configuration = Config
            lstManufacturers.Items.Clear()
            If Mfg Is Nothing Then
                ' Because Mfg is ByRef, the caller's variable also receives this first
                ' manufacturer.
                Mfg = DirectCast(Configuration.Manufacturers.Item(0), RalmeNix.Documents.Configuration.ManufacturerContainer)
            End If
            Dim Manufacturer As RalmeNix.Documents.Configuration.ManufacturerContainer
            For Each Manufacturer In Configuration.Manufacturers
                If Manufacturer.ID Is Nothing Then
                    ' The placeholder is written into the configuration object itself, so the
                    ' later ID match in GetManufacturer still finds this entry.
                    Manufacturer.ID = "[blank]"
                End If
                lstManufacturers.Items.Add(Manufacturer.ID)
            Next
            Dim ListIndex As Integer
            ' Selection tries Mfg's ID first, then "Default", then the first entry.
            ListIndex = lstManufacturers.FindStringExact(Mfg.ID)
            If ListIndex <> -1 Then
                lstManufacturers.SelectedIndex = ListIndex
            Else
                ListIndex = lstManufacturers.FindStringExact("Default")
                If ListIndex <> -1 Then
                    lstManufacturers.SelectedIndex = ListIndex
                Else
                    lstManufacturers.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            Throw New BCException("Failure opening User Ctrl.", ex)
        End Try
    End Sub

    Public Function GetManufacturer() As RalmeNix.Documents.Configuration.ManufacturerContainer
        Try
            Dim Manufacturer As RalmeNix.Documents.Configuration.ManufacturerContainer

            For Each Manufacturer In Configuration.Manufacturers
                ' The first container whose ID equals the selected text wins, so duplicate IDs
                ' resolve to the earliest one; with no match the function returns Nothing.
                If Manufacturer.ID = lstManufacturers.SelectedItem Then
                    Return Manufacturer
                End If
            Next
        Catch ex As Exception
            Throw New BCException("Failure getting mfg.", ex)
        End Try
    End Function


End Class

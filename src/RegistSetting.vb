' Groups a saved print setup with its name, file, driver and add time, and hides it from COM.
Imports System.Runtime.InteropServices

<ComVisible(False)>
Friend Structure RegistSetting
    Public name As String
    Public fileName As String
    Public driver As String
    Public addDate As Date
    Public prnSets As SDKPrintSettings

    Public ReadOnly Property ID() As String
        Get
            ' Joins the name with the date text in the current culture's format, so entries with
            ' the same name and date get the same ID.
            Return name + addDate.ToString
        End Get
    End Property

End Structure

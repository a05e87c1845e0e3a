Imports Ralvaria.Models
Imports XPressEntry

Namespace Global.Ralvaria.Forms

    ' The base of the record forms: it holds the records service, the settings and the id of the
    ' record shown, and a host calls the overridable steps.
    Public Class frmBase
        Inherits Form

        Protected m_Settings As cSettingsVariables
        Protected m_ID As Integer = -1
        Protected m_cXPEAPIService As cXPEAPIService
        Protected m_lstControlsToValidate As New List(Of KeyValuePair(Of Control, Control))

        ' The records removed from the one shown, filled by the host before PostSave.
        Public ReadOnly Property DependenciesRemoved As New List(Of BaseData)

        Public Sub SetAPIService(ByVal service As cXPEAPIService)
            m_cXPEAPIService = service
        End Sub

        Public Sub SetRecordID(ByVal id As Integer)
            m_ID = id
        End Sub

        Public Overridable Sub UpdateSettings(ByVal settings As cSettingsVariables)
            m_Settings = settings
        End Sub

        Public Overridable Function LoadFormData(ByRef sErr As String) As Boolean
            Return True
        End Function

        Public Overridable Sub ClearFields()
        End Sub

        Public Overridable Sub SetFocus()
        End Sub

        Public Overridable Sub PostSave()
        End Sub

        Protected Function GetList(ByVal type As ApplicationDataTypes, ByVal sOrder As String, ByRef sErr As String) As List(Of BaseData)
            Return GetList(type, "", sOrder, sErr)
        End Function

        ' sWhere is a SQL WHERE clause; the service takes the condition that follows the keyword.
        Protected Function GetList(ByVal type As ApplicationDataTypes, ByVal sWhere As String, ByVal sOrder As String, ByRef sErr As String) As List(Of BaseData)
            Dim sCriteria = sWhere.Trim()
            If sCriteria.StartsWith("WHERE ", StringComparison.OrdinalIgnoreCase) Then sCriteria = sCriteria.Substring(6)
            Return m_cXPEAPIService.FindDataObjects(type, sCriteria, -1, -1, sOrder, sErr)
        End Function

        Protected Function GetLocalizedResource(ByVal key As String) As String
            Return Global.XPressEntryForms.My.Resources.ResourceManager.GetString(key)
        End Function

        ' Empties the text boxes, check boxes and combo box selections of the container and its children.
        Protected Sub ClearDataFields(ByVal container As Control)
            For Each c As Control In container.Controls
                If TypeOf c Is TextBox Then c.Text = ""
                If TypeOf c Is CheckBox Then CType(c, CheckBox).Checked = False
                If TypeOf c Is ComboBox Then CType(c, ComboBox).SelectedIndex = -1
                ClearDataFields(c)
            Next
        End Sub

    End Class

    Public Module modImageProcessing
        ' Shows the image in the picture box, scaled to fit into rect.
        Public Sub setImageIntoPicRect(ByVal img As Image, ByVal pic As PictureBox, ByVal rect As Rectangle)
            pic.Bounds = rect
            pic.SizeMode = PictureBoxSizeMode.Zoom
            pic.Image = img
        End Sub
    End Module

    ' The program's settings.
    Public Class cSettingsVariables
        Public NCZone, NCFirstName, NCLastName, NCUser As String

        ' Keyed by the names of the settings that were given a value, with their values.
        Public Function GetChangedSettings() As Dictionary(Of String, String)
            Return GetType(cSettingsVariables).GetFields().Where(Function(f) f.GetValue(Me) IsNot Nothing).
                ToDictionary(Function(f) f.Name, Function(f) CStr(f.GetValue(Me)))
        End Function
    End Class

End Namespace

Imports System.Configuration
Imports System.IO

Namespace My

    ''' <summary>The user settings are kept by UserSettingsFile: Mono's own provider writes a user.config that it cannot read back.</summary>
    <SettingsProvider(GetType(UserSettingsFile))>
    Partial Friend NotInheritable Class MySettings
    End Class

    ''' <summary>Keeps the user settings as JSON (name: value) in FreeRes2019.exe.user.ini beside the program, where
    ''' its other local settings (FreeRes2019.exe.ini) are; a setting not in the file has its default.</summary>
    Friend Class UserSettingsFile
        Inherits SettingsProvider

        Private Shared ReadOnly FileName As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FreeRes2019.exe.user.ini")

        Public Overrides Property ApplicationName As String = "FreeRes2019"

        Public Overrides Sub Initialize(name As String, config As Specialized.NameValueCollection)
            MyBase.Initialize(NameOf(UserSettingsFile), config)
        End Sub

        Public Overrides Function GetPropertyValues(context As SettingsContext, properties As SettingsPropertyCollection) As SettingsPropertyValueCollection
            Dim saved As Dictionary(Of String, String) = Nothing
            If File.Exists(FileName) Then saved = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(File.ReadAllText(FileName))
            Dim values As New SettingsPropertyValueCollection
            For Each p As SettingsProperty In properties
                Dim v As New SettingsPropertyValue(p)
                If saved IsNot Nothing AndAlso saved.ContainsKey(p.Name) Then v.SerializedValue = saved(p.Name)
                values.Add(v)
            Next
            Return values
        End Function

        ''' <summary>Writes every value as text; the file is rewritten only when a value differs from it (an exit that
        ''' changed nothing leaves it as it is).</summary>
        Public Overrides Sub SetPropertyValues(context As SettingsContext, collection As SettingsPropertyValueCollection)
            Dim values As New SortedDictionary(Of String, String)
            For Each v As SettingsPropertyValue In collection
                values(v.Name) = ComponentModel.TypeDescriptor.GetConverter(v.Property.PropertyType).ConvertToInvariantString(v.PropertyValue)
            Next
            Dim text = Newtonsoft.Json.JsonConvert.SerializeObject(values, Newtonsoft.Json.Formatting.Indented)
            If Not File.Exists(FileName) OrElse File.ReadAllText(FileName) <> text Then File.WriteAllText(FileName, text)
        End Sub
    End Class
End Namespace

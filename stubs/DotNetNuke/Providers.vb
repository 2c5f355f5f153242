' Stand-in for the host program's provider configuration and object creation: reads the site's
' <dotnetnuke><data> section and makes the class named by its default provider.
Imports System.Collections.Specialized
Imports System.Configuration
Imports System.Xml

Namespace Framework.Providers

    Public Class Provider
        Public Property Name As String
        Public ReadOnly Property Attributes As New NameValueCollection
    End Class

    Public Class ProviderConfiguration
        Public Property DefaultProvider As String
        Public ReadOnly Property Providers As New Hashtable

        Public Shared Function GetProviderConfiguration(ByVal strProvider As String) As ProviderConfiguration
            Return CType(ConfigurationManager.GetSection("dotnetnuke/" & strProvider), ProviderConfiguration)
        End Function
    End Class

    ''' <summary>Reads &lt;data defaultProvider="..."&gt;&lt;providers&gt;&lt;add name="..." .../&gt;.</summary>
    Public Class ProviderConfigurationHandler
        Implements IConfigurationSectionHandler

        Public Function Create(ByVal parent As Object, ByVal configContext As Object, ByVal section As XmlNode) As Object Implements IConfigurationSectionHandler.Create
            Dim configuration As New ProviderConfiguration
            configuration.DefaultProvider = section.Attributes("defaultProvider").Value
            For Each node As XmlNode In section.SelectNodes("providers/add")
                Dim objProvider As New Provider With {.Name = node.Attributes("name").Value}
                For Each attribute As XmlAttribute In node.Attributes
                    objProvider.Attributes.Add(attribute.Name, attribute.Value)
                Next
                configuration.Providers(objProvider.Name) = objProvider
            Next
            Return configuration
        End Function
    End Class

End Namespace

Namespace Framework

    Public NotInheritable Class Reflection
        ''' <summary>Makes ObjectNamespace.DefaultProvider from the loaded assemblies.</summary>
        Public Shared Function CreateObject(ByVal ObjectProviderType As String, ByVal ObjectNamespace As String, ByVal ObjectAssemblyName As String) As Object
            ' ObjectAssemblyName is ignored and the loaded assemblies are searched instead,
            ' whereas DotNetNuke adds the assembly name to the type name it loads.
            Dim typeName As String = ObjectNamespace & "." & Providers.ProviderConfiguration.GetProviderConfiguration(ObjectProviderType).DefaultProvider
            For Each loaded As System.Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies()
                Dim objType As Type = loaded.GetType(typeName)
                If objType IsNot Nothing Then Return Activator.CreateInstance(objType)
            Next
            Throw New TypeLoadException(typeName)
        End Function
    End Class

End Namespace

Namespace Common.Utilities

    Public NotInheritable Class Config
        Public Shared Function GetConnectionString() As String
            Return ConfigurationManager.AppSettings("SiteSqlServer")
        End Function
    End Class

    Public NotInheritable Class Null
        Public Shared Function GetNull(ByVal objField As Object, ByVal objDBNull As Object) As Object
            ' Only Nothing and DBNull count as null here, whereas DotNetNuke's GetNull also treats
            ' its own null markers, such as -1 for Integer, as null.
            If objField Is Nothing OrElse IsDBNull(objField) Then Return objDBNull
            Return objField
        End Function
    End Class

End Namespace

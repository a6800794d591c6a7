' Stand-in for the shared types of the Crystal Reports engine (namespace CrystalDecisions.Shared),
' which no registry serves: logon and connection settings, parameter fields and export formats.
' Each keeps what it is given.
Namespace CrystalDecisions.Shared

    Public Enum ExportFormatType
        PortableDocFormat
        Excel
    End Enum

    Public Enum ConnectionInfoType
        CRQE
    End Enum

    Public Enum ParameterValueKind
        StringParameter
        BooleanParameter
        NumberParameter
        CurrencyParameter
        DateTimeParameter
    End Enum

    Public Class NameValuePair2
        Public Property Name As String
        Public Property Value As Object

        Public Sub New(name As String, value As Object)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    Public Class DbConnectionAttributes
        Public ReadOnly Property Collection As New List(Of NameValuePair2)
    End Class

    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""
        Public Property UserID As String = ""
        Public Property Password As String = ""
        Public Property IntegratedSecurity As Boolean
        Public Property Type As ConnectionInfoType
        Public Property Attributes As New DbConnectionAttributes
    End Class

    Public Class TableLogOnInfo
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

    Public Class ParameterValues
        Inherits List(Of Object)

        ''' <summary>
        ''' AddValue keeps the bare value in this stub, while Crystal Reports wraps it in a discrete
        ''' parameter value object.
        ''' </summary>
        Public Sub AddValue(value As Object)
            Add(value)
        End Sub
    End Class

    Public Class ParameterField
        Public Property ParameterFieldName As String = ""
        Public Property ParameterValueType As ParameterValueKind
        Public Property CurrentValues As New ParameterValues
    End Class

    Public Class ParameterFields
        Inherits List(Of ParameterField)
    End Class

End Namespace

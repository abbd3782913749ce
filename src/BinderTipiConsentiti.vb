Imports System.Runtime.Serialization

' Nella lettura dei file binari ammette solo i tipi del programma e i pochi tipi del framework che essi contengono.
Public NotInheritable Class BinderTipiConsentiti
    Inherits SerializationBinder

    Private Shared ReadOnly GenericiConsentiti As Type() = {GetType(List(Of )), GetType(Dictionary(Of ,)), GetType(KeyValuePair(Of ,))}
    Private Shared ReadOnly TipiFramework As Type() = {GetType(String), GetType(Decimal), GetType(Date), GetType(TimeSpan), GetType(Color)}

    ''' <summary>
    ''' A refused type throws: returning Nothing would let the formatter load the type itself.
    ''' </summary>
    Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
        Dim t As Type = Type.GetType(typeName & ", " & assemblyName, False)
        If t Is Nothing OrElse Not Consentito(t) Then Throw New SerializationException(typeName)
        Return t
    End Function

    ''' <summary>
    ''' No framework delegate passes. A delegate type of the program passes only as the declared type
    ''' of an event field: a delegate's value is written as System.DelegateSerializationHolder, refused here.
    ''' The framework's equality comparers are those that a Dictionary writes with its entries.
    ''' </summary>
    Private Shared Function Consentito(t As Type) As Boolean
        If t.IsArray Then Return Consentito(t.GetElementType())
        If t.IsGenericType Then
            Dim d As Type = t.GetGenericTypeDefinition()
            Return (GenericiConsentiti.Contains(d) OrElse (d.Assembly Is GetType(List(Of )).Assembly AndAlso d.Namespace = "System.Collections.Generic" AndAlso d.Name.EndsWith("EqualityComparer`1"))) AndAlso t.GetGenericArguments().All(AddressOf Consentito)
        End If
        Return t.Assembly Is GetType(BinderTipiConsentiti).Assembly OrElse t.IsPrimitive OrElse t.IsEnum OrElse TipiFramework.Contains(t)
    End Function

End Class

Imports System.Security.Cryptography

Public Class CCollection

    Private Const mcstrMOD = "CCollection"

    Public mcDesc As New Collection
    Public mcFname As New Collection
    Public mcFieldType As New Collection

    Public Function CFieldName(ByVal id As String) As String
        Return (CType(mcFname.Item(id), String))
    End Function

    Public Function CDescription(ByVal id As String) As String
        Return CType(mcDesc.Item(id), String)
    End Function
    Public Function CFieldType(ByVal id As String) As CCollection.FDataType
        Return CType(mcFieldType.Item(id), CCollection.FDataType)
    End Function

    Public Enum FDataType
        DtString = 0
        DtNumeric = 1
        Dtdate = 2
    End Enum

    ''' <summary>
    ''' CAdd keys mcDesc by field name but keys mcFname and mcFieldType by description, so
    ''' CDescription takes a field name while CFieldName and CFieldType take a description.
    ''' Collection.Add throws on a repeated key, so a repeated field name or description fails
    ''' partway through.
    ''' </summary>
    Public Sub CAdd(ByVal sFieldName As String, ByVal sDesc As String, ByVal dt As CCollection.FDataType)

        mcDesc.Add(sDesc, sFieldName)
        mcFname.Add(sFieldName, sDesc)
        mcFieldType.Add(dt, sDesc)

    End Sub
End Class

' Creates objects and forms from a type name by reflection on the entry assembly, yielding Nothing
' when creation fails.
Imports System.Reflection

Public Class ObjectFinder
    Public Shared Function CreateObjectInstance(ByVal objectName As String) As Object
        Dim obj As Object

        Try
            ' A name without a dot gets the entry assembly's name as prefix, so "Main" becomes
            ' "App.Main" in an assembly named App.
            If objectName.LastIndexOf(".") = -1 Then
                objectName = [Assembly].GetEntryAssembly().GetName().Name _
                & "." & objectName
            End If
            obj = [Assembly].GetEntryAssembly().CreateInstance(objectName)

        Catch ex As Exception
            obj = Nothing
        End Try

        Return obj

    End Function

    Public Shared Function CreateForm(ByVal formName As String) As Form
        ' Nothing passes through the cast as Nothing.
        Return CType(CreateObjectInstance(formName), Form)
    End Function
End Class

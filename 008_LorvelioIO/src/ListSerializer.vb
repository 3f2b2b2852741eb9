#Region "Imports"

Imports System.IO
Imports System.Xml.Serialization

#End Region ' Imports

''' <summary>
''' Parses to read a serialized list or an object from XML to a class or list of classes, and
''' writes a list or class to the XML to store in the program configuration file.
''' </summary>
Public Class ListSerializer

#Region "XML Output"

    ''' <summary>
    ''' This converts a list of objects to an XML string 
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="ObjList"></param>
    ''' <returns></returns>
    Public Shared Function GetXML(Of T)(ObjList As List(Of T)) As String

        ' Sets the type of the list to be converted to XML. T must be defined in the class:
        ' Public Class ProjectConfig
        '   Public Property SomeMachineInfoList AS List(Of MachineInfo)  <- replace MachineInfo with what is desired
        ' End Class
        Dim serializer As New XmlSerializer(ObjList.GetType)

        ' The serializer takes the runtime type of ObjList, so a Nothing list fails before
        ' anything is written.
        Using sw As New StringWriter
            serializer.Serialize(sw, ObjList)
            sw.Flush()
            Return sw.ToString
        End Using

    End Function

#End Region ' XML Output

#Region "XML Input"

    ''' <summary>
    ''' This reads an XML string to create a list of objects
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="XML"></param>
    ''' <returns></returns>
    Public Shared Function GetListOfObjects(Of T)(XML As String) As List(Of T)

        ' An empty string is rejected as well as Nothing.
        If String.IsNullOrEmpty(XML) Then
            Throw New ArgumentNullException("XML")
        End If

        ' Sets the type of the list to be read from the XML. T must be defined in the class:
        ' Public Class ProjectConfig
        '   Public Property SomeMachineInfoList AS List(Of MachineInfo)  <- replace MachineInfo with what is desired
        ' End Class
        Dim serializer As XmlSerializer = New XmlSerializer(GetType(List(Of T)))

        Dim strReader As StringReader = New StringReader(XML)

        Try
            ' Only XML written for a List(Of T) of the same T reads back; a different root element
            ' or malformed text fails here.
            Return CType(serializer.Deserialize(strReader), List(Of T))
        Catch ex As Exception
            ' Any parse failure reaches callers as one exception type, with the cause kept as the
            ' inner exception.
            Throw New InvalidOperationException("Failed to create object from xml string", ex)
        Finally
            If strReader IsNot Nothing Then
                strReader.Dispose()
            End If
        End Try

    End Function

#End Region ' XML Input

End Class

Imports System.Xml

''' <summary>
''' One key and value of the appSettings section.
''' </summary>
Public Class AppSetting
    ''' <summary>
    ''' The name of the add element's key attribute; Find compares it to find a setting.
    ''' </summary>
    Public Key As String
    Public Value As String

    Public Sub New(ByVal key As String, ByVal value As String)
        Me.Key = key
        Me.Value = value
    End Sub
End Class

''' <summary>
''' The appSettings section of one config file, held in memory until Save writes it back. With
''' autoSave, Add and Update save at once.
''' </summary>
Public Class AppSettings
    Implements IEnumerable, IDisposable

    ''' <summary>
    ''' The path that Save writes to, the same file that the constructor loaded.
    ''' </summary>
    Private mstrFile As String
    Private mblnAutoSave As Boolean
    ''' <summary>
    ''' The whole config document. mSection points into it, so AppendChild and SetAttribute on its
    ''' nodes change what Save writes.
    ''' </summary>
    Private mDoc As New XmlDocument
    Private mSection As XmlElement

    ''' <summary>
    ''' Load throws when the file is missing or is not XML. mSection is Nothing when the file has no
    ''' /configuration/appSettings element, and every other member needs it.
    ''' </summary>
    Public Sub New(ByVal configFile As String, ByVal autoSave As Boolean)
        mstrFile = configFile
        mblnAutoSave = autoSave
        mDoc.Load(configFile)
        mSection = mDoc.SelectSingleNode("/configuration/appSettings")
    End Sub

    ''' <summary>
    ''' Copies each add element into a new AppSetting, so the enumeration is a snapshot. Later Add
    ''' or Update calls do not change it, and changing an enumerated AppSetting changes nothing
    ''' until it is passed to Update.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Dim list As New ArrayList
        For Each node As XmlElement In mSection.SelectNodes("add")
            list.Add(New AppSetting(node.GetAttribute("key"), node.GetAttribute("value")))
        Next
        Return list.GetEnumerator
    End Function

    Public Sub Add(ByVal setting As AppSetting)
        ' A duplicate key throws before anything changes, so Add never puts a second add element
        ' for a key that Find already finds.
        If Not Find(setting.Key) Is Nothing Then Throw New ArgumentException("The key " & setting.Key & " exists already.")
        Dim node As XmlElement = mDoc.CreateElement("add")
        node.SetAttribute("key", setting.Key)
        node.SetAttribute("value", setting.Value)
        mSection.AppendChild(node)
        If mblnAutoSave Then Save()
    End Sub

    Public Sub Update(ByVal setting As AppSetting)
        Dim node As XmlElement = Find(setting.Key)
        If node Is Nothing Then Throw New ArgumentException("The key " & setting.Key & " does not exist.")
        node.SetAttribute("value", setting.Value)
        If mblnAutoSave Then Save()
    End Sub

    Public Sub Save()
        mDoc.Save(mstrFile)
    End Sub

    ''' <summary>
    ''' Drops the document without saving. Without autoSave, changes not yet written by Save are
    ''' lost.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        mDoc = Nothing
        mSection = Nothing
    End Sub

    ''' <summary>
    ''' Searches the add children in order and returns the first whose key attribute equals key, or
    ''' Nothing. Add and Update use that as their test of existence.
    ''' </summary>
    Private Function Find(ByVal key As String) As XmlElement
        For Each node As XmlElement In mSection.SelectNodes("add")
            If node.GetAttribute("key") = key Then Return node
        Next
        Return Nothing
    End Function
End Class

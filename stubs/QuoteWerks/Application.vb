''' <summary>
''' Stand-in for QuoteWerks, the host program (ProgId QuoteWerks.Application), whose automation
''' object the TalsaTo programs create. Its state is the XML file named by the environment variable
''' QUOTEWERKS_DATA: install folder (relative to the file), licence key, logged-in user, user
''' count, the open documents and the most allowed, and the active document's line items, numbered
''' from 0, each field an attribute. Creating it fails when that file is not there, as when
''' QuoteWerks is not running. Changes are written back to the file.
''' It is also the event source: FindConnectionPoint hands out the connection point of the
''' application events as a COM object, and OpenDocument raises AfterOpenDocument on every sink.
''' </summary>
<ProgId("QuoteWerks.Application")>
Public Class Application
    Implements IConnectionPointContainer

    Private Shared ReadOnly ApplicationEventsIID As New Guid("275257B8-7C43-11D9-862D-0002B387F5BC")
    Private Shared ReadOnly IUnknownIID As New Guid("00000000-0000-0000-C000-000000000046")
    Private Const CONNECT_E_NOCONNECTION As Integer = &H80040200

    Private ReadOnly sFile As String = Environment.GetEnvironmentVariable("QUOTEWERKS_DATA")
    Private ReadOnly doc As New XmlDocument
    Private ReadOnly cp As New ConnectionPoint

    Public Sub New()
        doc.Load(sFile)
    End Sub

    Public ReadOnly Property InstallPath() As String
        Get
            Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(sFile), doc.DocumentElement.GetAttribute("InstallPath")))
        End Get
    End Property

    Public ReadOnly Property LicenseKey() As String
        Get
            Return doc.DocumentElement.GetAttribute("LicenseKey")
        End Get
    End Property

    Public ReadOnly Property LoggedUser() As String
        Get
            Return doc.DocumentElement.GetAttribute("LoggedUser")
        End Get
    End Property

    Public ReadOnly Property UserCount() As Integer
        Get
            Return CInt(doc.DocumentElement.GetAttribute("UserCount"))
        End Get
    End Property

    Public Function GetActiveSelectedRows() As String
        Return doc.DocumentElement("ActiveDocument").GetAttribute("SelectedRows")
    End Function

    Public Function ItemRowCount() As Integer
        Return doc.DocumentElement("ActiveDocument").ChildNodes.Count
    End Function

    Public Function GetActiveLineItemValue(ByVal row As Integer, ByVal field As String) As String
        Return Line(row).GetAttribute(field)
    End Function

    Public Sub SetActiveDocValue(ByVal row As Integer, ByVal field As String, ByVal value As String)
        Line(row).SetAttribute(field, value)
        doc.Save(sFile)
    End Sub

    Public Function DocumentNumOpen() As Integer
        Return doc.DocumentElement.SelectNodes("OpenDocument").Count
    End Function

    Public Function DocumentMaxOpenAllowed() As Integer
        Return CInt(doc.DocumentElement.GetAttribute("DocumentMaxOpenAllowed"))
    End Function

    Public Sub OpenDocument(ByVal docID As String)
        doc.DocumentElement.AppendChild(doc.CreateElement("OpenDocument")).InnerText = docID
        doc.Save(sFile)
        For Each sink As Object In cp.Sinks.Values.ToArray()
            CallByName(sink, "AfterOpenDocument", CallType.Method)
        Next
    End Sub

    Private Function Line(ByVal row As Integer) As XmlElement
        Return doc.DocumentElement("ActiveDocument").ChildNodes(row)
    End Function

    Public Sub FindConnectionPoint(ByRef riid As Guid, ByRef ppCP As IConnectionPoint) Implements IConnectionPointContainer.FindConnectionPoint
        If riid <> ApplicationEventsIID Then
            Throw New COMException("No connection point for this interface.", CONNECT_E_NOCONNECTION)
        End If
        ppCP = Marshal.GetObjectForIUnknown(NewUnknown())
    End Sub

    Public Sub EnumConnectionPoints(ByRef ppEnum As IEnumConnectionPoints) Implements IConnectionPointContainer.EnumConnectionPoints
        Throw New NotImplementedException()
    End Sub

#Region "The connection point as a COM object"

    ' An IUnknown of its own, its vtable made of delegates, whose QueryInterface hands out the
    ' connection point's COM interface: the caller gets a runtime callable wrapper, which
    ' Marshal.ReleaseComObject accepts. The delegates live as long as this object, so a caller
    ' removes its handlers, releasing the wrapper, before it lets go of this object.
    <UnmanagedFunctionPointer(CallingConvention.StdCall)>
    Private Delegate Function QueryInterfaceFunction(ByVal pThis As IntPtr, ByRef iid As Guid, ByRef ppv As IntPtr) As Integer
    <UnmanagedFunctionPointer(CallingConvention.StdCall)>
    Private Delegate Function RefCountFunction(ByVal pThis As IntPtr) As Integer

    Private ReadOnly queryInterface As QueryInterfaceFunction = AddressOf QueryConnectionPoint
    Private ReadOnly refCount As RefCountFunction = Function(pThis) 1

    Private Function NewUnknown() As IntPtr
        Dim pVtable As IntPtr = Marshal.AllocHGlobal(3 * IntPtr.Size)
        Marshal.WriteIntPtr(pVtable, 0, Marshal.GetFunctionPointerForDelegate(queryInterface))
        Marshal.WriteIntPtr(pVtable, IntPtr.Size, Marshal.GetFunctionPointerForDelegate(refCount))
        Marshal.WriteIntPtr(pVtable, 2 * IntPtr.Size, Marshal.GetFunctionPointerForDelegate(refCount))
        Dim pUnknown As IntPtr = Marshal.AllocHGlobal(IntPtr.Size)
        Marshal.WriteIntPtr(pUnknown, pVtable)
        Return pUnknown
    End Function

    Private Function QueryConnectionPoint(ByVal pThis As IntPtr, ByRef iid As Guid, ByRef ppv As IntPtr) As Integer
        ppv = If(iid = IUnknownIID, pThis, Marshal.GetComInterfaceForObject(cp, GetType(IConnectionPoint)))
        Return 0
    End Function

#End Region

End Class

''' <summary>The connection point of the application events: the advised sinks by cookie.</summary>
Public Class ConnectionPoint
    Implements IConnectionPoint

    Friend ReadOnly Sinks As New Dictionary(Of Integer, Object)
    Private iLastCookie As Integer = 0

    Public Sub Advise(ByVal pUnkSink As Object, ByRef pdwCookie As Integer) Implements IConnectionPoint.Advise
        iLastCookie += 1
        Sinks.Add(iLastCookie, pUnkSink)
        pdwCookie = iLastCookie
    End Sub

    Public Sub Unadvise(ByVal dwCookie As Integer) Implements IConnectionPoint.Unadvise
        Sinks.Remove(dwCookie)
    End Sub

    Public Sub GetConnectionInterface(ByRef pIID As Guid) Implements IConnectionPoint.GetConnectionInterface
        Throw New NotImplementedException()
    End Sub

    Public Sub GetConnectionPointContainer(ByRef ppCPC As IConnectionPointContainer) Implements IConnectionPoint.GetConnectionPointContainer
        Throw New NotImplementedException()
    End Sub

    Public Sub EnumConnections(ByRef ppenum As IEnumConnections) Implements IConnectionPoint.EnumConnections
        Throw New NotImplementedException()
    End Sub

End Class

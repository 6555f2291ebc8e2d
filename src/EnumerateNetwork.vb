Imports System.Runtime.InteropServices

''' <summary>
''' Builds a TreeView by recursing through the MPR enumeration. Depth and parent name are Shared, so
''' only one enumeration may run at a time.
''' </summary>
Friend Class EnumerateNetwork
    '*****************************************************************************
    '*  Application: EnumerateNetwork
    '*
    '*  Purpose: Recursive function constructs Network Neighborhood tree
    '*           Called with zero parameters, the MPR function WNetOpenEnum begins
    '*           enumeration of the top level of the network.
    '*           Successive calls to WNetEnumResource return one resource
    '*           at a time (named NETRESOURCE). If the resource is a container
    '*           (NETWORKs, giant DOMAINs), EnumerateNetwork is called
    '*           recursively to enumerate more resources underneath it.
    '*           WNetCloseEnum is called to close the enumeration for a particular
    '*           starting point.
    '*
    '*  Description: Calls MPR.DLL functions WNetOpenEnum, WNetEnumResource,
    '*           WNetCloseEnum to enumerate the network resources.
    '*           Receives a structure (NETRESOURCE) for each resource
    '*           enumerated. A recursive subroutine EnumerateNetwork is called
    '*           for each resource that is a container.
    '*****************************************************************************

#Region " Define Variables and Constants "

    '  NETRESOURCE Structure
    Private Structure NETRESOURCE
        Public dwScope As Integer
        Public dwType As Integer
        Public dwDisplayType As Integer
        Public dwUsage As Integer
        Public lpLocalName As String
        Public lpRemoteName As String
        Public lpComment As String
        Public lpProvider As String
    End Structure

    '  WNetOpenEnum function
    Private Declare Function WNetOpenEnum Lib "mpr.dll" Alias _
    "WNetOpenEnumA" (ByVal dwScope As Integer, ByVal dwType As _
    Integer, ByVal dwUsage As Integer, ByRef lpNetResource As NETRESOURCE, _
    ByRef lphEnum As Integer) As Integer

    '  WNetEnumResource function
    Private Declare Function WNetEnumResource Lib "mpr.dll" Alias _
    "WNetEnumResourceA" (ByVal hEnum As Integer, ByRef lpcCount As _
    Integer, ByVal lpBuffer As IntPtr, ByRef lpBufferSize As _
    Integer) As Integer

    '  WNetCloseEnum function
    Private Declare Function WNetCloseEnum Lib "mpr.dll" ( _
    ByVal hEnum As Integer) As Integer

    '  Error return
    Private Const ERROR_NO_MORE_ITEMS As Long = 259

    '  For WNetOpenEnum
    Private Const RESOURCEDISPLAYTYPE_DOMAIN As Integer = &H1
    Private Const RESOURCEDISPLAYTYPE_NETWORK As Integer = &H6
    Private Const RESOURCE_GLOBALNET As Integer = &H2
    Private Const RESOURCETYPE_ANY As Integer = &H0
    Private Const RESOURCEUSAGE_CONTAINER As Integer = &H2


    '  Module level variables
    Shared strParent As String
    ''' <summary>
    ''' Recursion depth, which decides how each entry is shown. Every increment is undone after its
    ''' recursive call, so the caller's level is restored.
    ''' </summary>
    Shared nLevel As Integer

#End Region

'*********************************************************************
'*  Name: EnumerateNetwork
'*
'*  Purpose: Recursively enumerates the network
'*
'*  Entry: Optional level-limit of search on network
'*         Reference to a treenode used for storing and returning results
'*         Optional reference to a string holding the subtree to be queried
'*         Optional reference to an Object used in recursive calls
'*
'*  Exit: Returns the TreeView containing network select nodes
'*
'*********************************************************************

    Public Shared Function GetEnumNet(Optional ByVal LevelLimit As Integer = 2, Optional ByRef node As TreeNode = Nothing, Optional ByVal StartDom As String = Nothing, Optional ByRef Net As Object = Nothing) As TreeView

        ' Initialize
        Dim treeNode As TreeNode = Nothing
        Dim ownNode As Boolean
        ownNode = False

        ' Only the outermost call owns the scratch root, and only that call builds and returns a
        ' TreeView.
        If IsNothing(node) = True Then
            node = New TreeNode
            ownNode = True        'Remember to return handle to tree
        End If

        '  Enumerate the resources
        Dim result As Integer
        Dim enumHandle As Int32     'Enumeration handle used by WNetEnumResource
        Dim lpnrLocal As NETRESOURCE
        ' A call with no Net is a top-level call, so depth restarts from 0.
        If IsNothing(Net) Then
            nLevel = 0
            ' In VB, Nothing equals "", so both a missing and an empty StartDom enumerate the
            ' whole network.
            If StartDom <> "" Then    'User requests enumeration of site network resources
                '  Set to Network type to display domains along with their
                '  network resources
                strParent = "Microsoft Windows Network"
                ' Starting at level 2 shows the domain's entries as servers, and their children as
                ' shares at level 3.
                nLevel = 2
                lpnrLocal.dwDisplayType = RESOURCEDISPLAYTYPE_DOMAIN
                lpnrLocal.dwScope = RESOURCE_GLOBALNET
                lpnrLocal.dwType = RESOURCETYPE_ANY
                lpnrLocal.dwUsage = RESOURCEUSAGE_CONTAINER       'Enumerate only containers
                lpnrLocal.lpProvider = "Microsoft Windows Network"
                lpnrLocal.lpRemoteName = StartDom
                result = WNetOpenEnum(RESOURCE_GLOBALNET, RESOURCETYPE_ANY, 0, lpnrLocal, enumHandle)
            Else                  'Enumerate the whole network showing all network resources
                ' A zeroed structure opens the top of the network.
                result = WNetOpenEnum(RESOURCE_GLOBALNET, RESOURCETYPE_ANY, RESOURCEUSAGE_CONTAINER, _
                     New NETRESOURCE, enumHandle)
            End If
        Else
            ' Nested calls open the enumeration beneath the resource the caller just read.
            result = WNetOpenEnum(RESOURCE_GLOBALNET, RESOURCETYPE_ANY, 0, _
                 Net, enumHandle)
        End If

        ' Start the enumeration.
        If result <> 0 Then
            ' Error 1240 returns Nothing without showing a message; every other error warns the
            ' user first. Callers must handle a Nothing result.
            If result = 1240 Then
                'This is an extremely rare error possibly resulting from a name resolution
                'timeout: "1240 - The operation being requested was not performed because the user
                'has not been authenticated."
                Return Nothing
            Else
                'Error handling to replace return of Result code OR throwing of
                'unhandled exception
                Dim excPtrReason As New System.ComponentModel.Win32Exception(result)
                MsgBox("There was a problem retrieving the network browse list.  Details are " & _
                    "included below.  Some network resources may not be available as expected.  " & _
                    "If you notice resources are missing when you attempt to add a managed server, " & _
                    "try refreshing the list.  If this does not work, contact your network " & _
                    "administrator." & vbCrLf & vbCrLf & "Error " + result.ToString + ": " + _
                    excPtrReason.Message, MsgBoxStyle.Exclamation, _
                    "Error while retrieving network browse list")
                Return Nothing
            End If
        Else
            ' 16384 bytes; each WNetEnumResource call fills as many entries as fit.
            Dim bufferSize As Integer = &H4000        ' 16K buffer
            Dim enumBuffer As IntPtr = _
                Marshal.AllocHGlobal(bufferSize)      'Allocated retrieval buffer
            Do
                Dim ptr As IntPtr = enumBuffer        'Pointer to incremented retrieval buffer
                Dim i As Integer                      'Iterates through returned resources
                Dim networkResource As NETRESOURCE    'Instantiated NETRESOURCE used to parse traverse enumerated resources

                ' A count of -1 asks for as many entries as fit in the buffer. It is reset each
                ' pass because the call overwrites it with the number returned.
                Dim numEntries As Integer = -1         'Number of entiries retrieved on each loop

                '  Call the MPR to get results
                result = _
                    WNetEnumResource(enumHandle, numEntries, enumBuffer, _
                    bufferSize)
                ' On any error other than no-more-items, the buffer and handle are released before
                ' leaving, and the function returns Nothing.
                If result > 0 And result <> ERROR_NO_MORE_ITEMS Then
                    Marshal.FreeHGlobal(enumBuffer)
                    WNetCloseEnum(enumHandle)
                    Exit Function
                End If

                '  Process the entries returned
                For i = 1 To numEntries
                    '  Copy each NETRESOURCE into managed memory
                    ' Entries sit back to back at the start of the buffer. Their strings point
                    ' elsewhere in the same buffer, so they are copied out before the buffer is
                    ' freed.
                    networkResource = _
                      DirectCast(Marshal.PtrToStructure(ptr, _
                      GetType(NETRESOURCE)), NETRESOURCE)
                    ' Steps past one entry to the next.
                    ptr = New IntPtr(ptr.ToInt64 + Marshal.SizeOf(networkResource))

                    '  Find out what is to be sent depending on the level of recursion
                    '
                    '  Level 0 is whole network - domains and network resources.
                    '    Send domain to GetEnumNet to list its network resources.
                    '  Level 1 is a domain - A container of network resources.
                    '    Resources are added to node then GetEnumNet is called recursively.
                    '  Level 2 is network resources.
                    '    Resources are shown as computer names with leading "\\"
                    '  Level 3 is network resources from a site specific domain
                    '    Resources are seen by all - Files, printers, media.  Each is
                    '    named and the type is given in parenthesis following the name.
                    Select Case nLevel
                        ' Level 0 entries get no node of their own. Their children are added
                        ' straight to the same node.
                        Case 0
                            'Send server or domain to GetEnumNet Recursively
                            strParent = networkResource.lpRemoteName
                            nLevel += 1
                            GetEnumNet(LevelLimit, node, StartDom, networkResource)
                            nLevel -= 1

                        Case 1
                            'Add this to node, then continue recursion if allowed
                            treeNode = New TreeNode(networkResource.lpRemoteName)
                            node.Nodes.Add(treeNode)
                            ' LevelLimit caps the depth. With the default of 2, a whole-network
                            ' call adds domains (level 1) and servers (level 2) but no shares.
                            ' With a StartDom, it adds only servers, since recursion needs
                            ' LevelLimit above 2.
                            If nLevel < LevelLimit Then
                                nLevel += 1
                                GetEnumNet(LevelLimit, treeNode, StartDom, networkResource)
                                nLevel -= 1
                            End If

                        Case 2
                            'Add domain or server in Network Browse format
                            treeNode = New TreeNode(networkResource.lpRemoteName.Substring(2))         'Remove the 2 backslashes
                            node.Nodes.Add(treeNode)
                            If nLevel < LevelLimit Then
                                nLevel += 1
                                GetEnumNet(LevelLimit, treeNode, StartDom, networkResource)
                                nLevel -= 1
                            End If

                        ' Level 3 adds nodes but never recurses, and no case handles deeper
                        ' levels.
                        Case 3
                            '  Print or return the results.
                            '  Each network resource is designated as a share,
                            '    a printer, or is an unknown but available resource (type 0, 16, 32)
                            Select Case networkResource.dwType

                                Case 1      'Shared Folder
                                    ' "\\SRV1\docs" becomes "Shared Folder: SRV1\docs".
                                    treeNode = New TreeNode("Shared Folder: " + networkResource.lpRemoteName.Substring(2))                        'Remove the two backslashes
                                    node.Nodes.Add(treeNode)

                                Case 2      'Shared Printer
                                    treeNode = New TreeNode("Shared Printer: " + networkResource.lpRemoteName.Substring(2))                      'Remove the two backslashes
                                    node.Nodes.Add(treeNode)

                                ' Types other than 1 and 2 show their number, for example "Other
                                ' (0): ...".
                                Case Else   'All other network devices
                                    treeNode = New TreeNode("Other (" + CStr(networkResource.dwType) + "): " + networkResource.lpRemoteName.Substring(2))   'Remove the two backslashes
                                    node.Nodes.Add(treeNode)
                            End Select
                    End Select
                Next i

            Loop Until result = ERROR_NO_MORE_ITEMS

            ' Released once this level is finished, before the result tree is built.
            Marshal.FreeHGlobal(enumBuffer)
            WNetCloseEnum(enumHandle)

            'If this is the first-level call, create a copy of the TreeView that just
            'contains the results and return it
            If ownNode = True Then
                'Create a separate TreeView in which to store the results
                Dim newTree As New TreeView
                'Iterate through the results and add them
                For Each resultNode As TreeNode In node.Nodes
                    newTree.Nodes.Add(resultNode)
                Next
                ' node is ByRef, so the caller's variable is cleared instead of keeping the
                ' scratch root.
                node = Nothing
                Return newTree
            Else
                ' Nested calls return Nothing; their results are the nodes already added to the
                ' node passed in.
                Return Nothing
            End If
        End If
    End Function

End Class

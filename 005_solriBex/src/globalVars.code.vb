''' <summary>
''' Shared state named by the modules: flags of the competition upload (SHOPData), the items list
''' read at the start, and values the drawing code reads.
''' </summary>
Partial Module globalVars
    ''' <summary>Set when the licence holds the competition module; saving then offers the upload.</summary>
    Public isRaldeNix2020 As Boolean = False
    ''' <summary>Set by SHOPData's OK for the save that opened it.</summary>
    Public uploadRaldeNix As Boolean = False
    ''' <summary>Items\ItemsInSchrank.csv, read by TelteDex2017.loadItems.</summary>
    Public itemsInSchrankList As New List(Of itemsInCabinet)
    ''' <summary>INI Standard/FBInvido, read by TelteDex2017.getINIVals.</summary>
    Public iniFBInvido As String = ""
    ''' <summary>Marks a snap link (cabIDAttachedToSnap*) that points nowhere.</summary>
    Public Const invalidID As Integer = -1
    ''' <summary>End type of a cabinet side that is closed by a panel.</summary>
    Public Const corpusClosed As Integer = 1
    ''' <summary>Set once the sign-in service answered; nothing here connects, so it stays False.</summary>
    Public isConnectedToWelriRex As Boolean = False

    ''' <summary>
    ''' Indices into cabParameter.partType, named as the settings dialogs use them.
    ''' </summary>
    Public Enum PartTypeEnum
        doorHandle = cabConstants.nameHandleID
    End Enum
End Module

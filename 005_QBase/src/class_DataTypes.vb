''' <summary>
''' Enumerations shared by the program; members count up from 0, so the first one (NotSet in most)
''' is what an unassigned variable holds.
''' </summary>
Public Enum AppLoadStatusEnum
    NotSet
    CheckingForUpdates
    LoadingDatabase
    StartingApp
End Enum

Public Enum NodeStyleEnum
    NotSet
    NaviFolder
    NaviListView
    NaviCatList
    NaviReserved1
    NaviReserved2
    ObjList
    ObjListView
    ObjCatList
End Enum

Public Enum TreeStyleEnum
    Standard
    Enlarged
    IconsOnly
End Enum

Public Enum ColTypesEnum
    NotSet
    Text
    Int4
    Money
    Note
    LinkToEntries
    LinkToEntry
    LinkedList
    Category
    Categories
    DateTime
    Image
    CheckBox
    Calculation
    Attachments
    Id
End Enum

''' <summary>
''' OK is 0, so an unassigned result reads as OK.
''' </summary>
Public Enum ComputeResultEnum
    OK
    Err1
End Enum

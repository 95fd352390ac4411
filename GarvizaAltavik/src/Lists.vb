''' <summary>
''' The lists the main grid shows. The values index Setting.Main.List.All and .Criteria and
''' MainForm's CurrentRowText, so they run from 0 to 11.
''' </summary>
Public Enum Lists
    Server
    Account
    Newsgroup
    Group
    Article
    Search
    NzbDownload
    NzbFile
    Queue
    Library
    File
    Drive
End Enum

''' <summary>
''' The eight views of the Window menu and window bar, in their order there. The values index
''' MainForm's ViewList.
''' </summary>
Public Enum Views
    Server
    Account
    Newsgroup
    Search
    Nzb
    Queue
    Library
    Manager
End Enum

''' <summary>
''' How the articles of a newsgroup are grouped (View > Group by).
''' </summary>
Public Enum GroupBys
    None
    [Date]
    Author
    Series
    Type
    Post
End Enum

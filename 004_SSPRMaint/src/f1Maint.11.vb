Partial Public Class f1Maint
    Inherits System.Windows.Forms.Form

    'Constants to identify which page is displayed
    Private Enum tcPageNames
        ''' <summary>
        ''' Values count from 0 in this order, Config 0 through Activity 6.
        ''' </summary>
        Config
        Domains
        DomainAliases
        CQs
        Custom
        License
        Activity
    End Enum

    'Grid columns are not sequenced the same as on the screen. Instead, they're arranged so all the hidden columns are clustered at the right end, bypassing them in the <TAB> sequence
    Private Enum DgvDispIndexesCQ 'Order of out columns in the grid display
        ''' <summary>
        ''' ID = 0 makes every later member its own display position, e.g. Question is 3; inserting
        ''' a member renumbers all that follow.
        ''' </summary>
        ID = 0
        Disabled
        DisplayOrder
        Question
        UsedCount
        DeleteTime
        ModUsed
        ModDisab
        ModDispOrd
        ModQuest
        CreateTime
    End Enum
    Private Enum DgvColIndexesCQ  'Indexes as appear in the underlying datatable table
        ''' <summary>
        ''' Members must stay in the datatable's column order, since each value is that column's
        ''' position: ModUsed 0 through DeleteTime 10.
        ''' </summary>
        ModUsed = 0 ' T/F has UsedCount been modified (flag only - not written to DB)
        Disabled    ' Based on DeleteTime
        DisplayOrder
        CreateTime
        Question
        UsedCount
        ModQuest    ' T/F has Question been modified (flag only - not written to DB)
        ModDisab    ' T/F has Disabled been modified (flag only - not written to DB)
        ModDispOrd  ' T/F has DisplayOrder been modified (flag only - not written to DB)
        ID
        DeleteTime
    End Enum

    Private Enum DgvDispIndexesConfig 'Order of out columns in the grid display
        ''' <summary>
        ''' Counted from 0 like the CQ display order, so StrValue is 4 and CreateTime 10.
        ''' </summary>
        ID = 0
        Disabled
        DisplayOrder
        Setting
        StrValue
        DefaultValue
        Required
        DType
        Description
        ModifyTime
        CreateTime
    End Enum
    Private Enum DgvColIndexesConfig  'Indexes as appear in the underlying datatable table
        ''' <summary>
        ''' Column positions follow the datatable, not the display order above: ID is 1 here but 0
        ''' there.
        ''' </summary>
        Disabled = 0    ' All unsaved changes
        ID
        DisplayOrder
        Setting
        Description
        DType
        ModifyTime
        StrValue
        DefaultValue
        Required
        CreateTime
    End Enum

    Private Enum DgvDispIndexesDom 'Order of out columns in the grid display
        ID = 0
        Disabled
        DisplayOrder
        DomainName
        ContextType
        Server
        Port
        ContextOptions
        ContainerDN
        Username
        Password
        ModifyTime
        CreateTime
    End Enum
    Private Enum DgvColIndexesDom  'Indexes as appear in the underlying datatable table
        ''' <summary>
        ''' ID is 0 in both domain enums, but the others differ, e.g. DomainName is 3 on screen and
        ''' 10 in the table.
        ''' </summary>
        ID = 0
        Disabled
        DisplayOrder
        ContextType
        Server
        Port
        ContainerDN
        ContextOptions
        Username
        Password
        DomainName
        ModifyTime
        CreateTime
    End Enum

    Private Enum DgvDispIndexesDomAlias 'Order of out columns in the Domain Alias Display
        ID = 0
        Disabled
        DisplayOrder
        [Alias]
        DomainID
        ModDisab
        ModifyTime
        CreateTime
    End Enum
    Private Enum DgvColIndexesDomAlias  'Indexes as appear in the underlying datatable table
        ''' <summary>
        ''' The two alias enums place ID differently: 0 on screen, 2 in the table.
        ''' </summary>
        Disabled = 0    ' Based on DeleteTime
        ModDisab        ' T/F has Disabled been modified (flag only - not written to DB)
        ID
        DisplayOrder
        [Alias]
        DomainID
        ModifyTime
        CreateTime
    End Enum

    Private Enum DgvPropNames
        ID
        Idisabled
        IdisplayOrder
    End Enum
    'These exit codes are listed here in the same order as they are documented in the help file!
    Public Enum ExitCode
        ''' <summary>
        ''' UINormal is 0 and each later code is one more, e.g. InvalidArgcnt is 3. The grouping
        ''' comments add no gaps, so inserting a code renumbers all below it.
        ''' </summary>
        UINormal            'startup success
        DomTestPass         'test peformed with no command error and test succeeded
        DomTestFail         'test peformed with no command error but test failed
        InvalidArgcnt       'wrong number of command args
        InvalidInstance     'given instance name not found
        NoInstance          'instance name is missing
        BadConfigLoad      'Bad database name or ??bad login info or ??can't connect
        'Command line errors
        BadCmdArg           'unrecognizable argument
        DomExists           'dom name already exists (add fail)  **
        DomOptConflict      'dom options not match with ctx type (add fail)  **
        DomOptMissing       'required options for context type missing (add fail)
        DomNamMissing       'dom name missing from command (add fail)
        'db save errors caught here in the UI
        BadOptVal           'domain option errors never go to database
        BadDflt             'db error
        NotTrueFalse        'db error
        BadContextType      '**
        BadDomPort          'db or bad port value given
        BadContextOpts
        ContextOptRange     ' value <0 or >1023    "The value of ... must be ..."
        'database errors
        BadDB
        FailedDBMigration
    End Enum
    'Structure to keep together variables that go together...
    Private Structure FilespecData
        Dim FilespecID As Integer
        Dim Md5ID As Integer
        Dim SFName As String         'Filespec with path where it's stored on the server (same as ClntFName on the browser end)
        Dim img As Boolean
    End Structure
    Protected Friend Enum SentAlertResult
        Success
        No_Destination
        Send_Error
        Cancel
    End Enum
End Class

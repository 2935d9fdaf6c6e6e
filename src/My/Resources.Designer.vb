Namespace My.Resources

    ''' <summary>
    ''' The built-in HTML templates of the handbook: main holds %%LevelLoop%%, level holds
    ''' %%LevelName%%, %%LevelImage%% and %%RoomLoop%%, and room holds the %%Room...%% fields.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("CrawlNotes.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property level() As String
            Get
                Return ResourceManager.GetString("level")
            End Get
        End Property

        Friend ReadOnly Property main() As String
            Get
                Return ResourceManager.GetString("main")
            End Get
        End Property

        Friend ReadOnly Property room() As String
            Get
                Return ResourceManager.GetString("room")
            End Get
        End Property
    End Module
End Namespace

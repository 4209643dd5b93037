' Adds to the partial dbIcons class a nested group of shared media-player icons, each a dbIconInfo
' built from a Font Awesome "fa fa-..." CSS class string, so callers pick icons by property
' instead of typing class names.
Partial Public Class dbIcons

    ''' <summary>
    ''' Every member is Shared, so icons are read as dbIcons.VidioPlayer.play with no instance, and
    ''' since each property has a setter, assigning one changes it for all later readers.
    ''' </summary>
    Public Class VidioPlayer

        ''' <summary>
        ''' Identifiers swap the class's hyphens for underscores, because VB names cannot contain
        ''' hyphens: "fa-arrows-alt" becomes arrows_alt.
        ''' </summary>
        Public Shared Property arrows_alt As dbIconInfo = New dbIconInfo("fa fa-arrows-alt")
        Public Shared Property backward As dbIconInfo = New dbIconInfo("fa fa-backward")
        Public Shared Property compress As dbIconInfo = New dbIconInfo("fa fa-compress")
        Public Shared Property eject As dbIconInfo = New dbIconInfo("fa fa-eject")
        Public Shared Property expand As dbIconInfo = New dbIconInfo("fa fa-expand")
        Public Shared Property fast_backward As dbIconInfo = New dbIconInfo("fa fa-fast-backward")
        Public Shared Property fast_forward As dbIconInfo = New dbIconInfo("fa fa-fast-forward")
        Public Shared Property forward As dbIconInfo = New dbIconInfo("fa fa-forward")
        Public Shared Property pause As dbIconInfo = New dbIconInfo("fa fa-pause")
        Public Shared Property pause_circle As dbIconInfo = New dbIconInfo("fa fa-pause-circle")
        ''' <summary>
        ''' The _o suffix mirrors the "-o" ending of the class string.
        ''' </summary>
        Public Shared Property pause_circle_o As dbIconInfo = New dbIconInfo("fa fa-pause-circle-o")
        Public Shared Property play As dbIconInfo = New dbIconInfo("fa fa-play")
        Public Shared Property play_circle As dbIconInfo = New dbIconInfo("fa fa-play-circle")
        Public Shared Property play_circle_o As dbIconInfo = New dbIconInfo("fa fa-play-circle-o")
        Public Shared Property random As dbIconInfo = New dbIconInfo("fa fa-random")
        Public Shared Property step_backward As dbIconInfo = New dbIconInfo("fa fa-step-backward")
        Public Shared Property step_forward As dbIconInfo = New dbIconInfo("fa fa-step-forward")
        ''' <summary>
        ''' Brackets escape the VB keyword Stop, so callers still write VidioPlayer.stop.
        ''' </summary>
        Public Shared Property [stop] As dbIconInfo = New dbIconInfo("fa fa-stop")
        Public Shared Property stop_circle As dbIconInfo = New dbIconInfo("fa fa-stop-circle")
        Public Shared Property stop_circle_o As dbIconInfo = New dbIconInfo("fa fa-stop-circle-o")
        ''' <summary>
        ''' These initializers run when the class is first used, so each default dbIconInfo exists
        ''' before any property is read.
        ''' </summary>
        Public Shared Property youtube_play As dbIconInfo = New dbIconInfo("fa fa-youtube-play")

    End Class

End Class

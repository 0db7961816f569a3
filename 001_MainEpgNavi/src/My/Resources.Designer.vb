Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The strings and images of 001 (Resources.resx): the default master files, the mobile pages and
    ''' the toolbar art.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Main.EpgNavi.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property genre_main() As String
            Get
                Return ResourceManager.GetString("genre_main", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property genre_sub() As String
            Get
                Return ResourceManager.GetString("genre_sub", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tuner() As String
            Get
                Return ResourceManager.GetString("tuner", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property header_channel() As String
            Get
                Return ResourceManager.GetString("header_channel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property header_time() As String
            Get
                Return ResourceManager.GetString("header_time", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property menu() As String
            Get
                Return ResourceManager.GetString("menu", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property epg() As String
            Get
                Return ResourceManager.GetString("epg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property reserved() As String
            Get
                Return ResourceManager.GetString("reserved", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property detail() As String
            Get
                Return ResourceManager.GetString("detail", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cruise() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("cruise", resourceCulture), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property ok() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ok", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property warning() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("warning", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Title() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Title", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EpgNavi64() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EpgNavi64", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property reload_nom() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("reload_nom", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property reload_down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("reload_down", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property reload_over() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("reload_over", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property conf_nom() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("conf_nom", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property conf_down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("conf_down", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property conf_over() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("conf_over", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cale_nom() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cale_nom", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cale_down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cale_down", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cale_over() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cale_over", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rec_nom() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rec_nom", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rec_down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rec_down", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rec_over() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("rec_over", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property stop_nom() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("stop_nom", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property stop_down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("stop_down", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property stop_over() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("stop_over", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property play_nom() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("play_nom", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property play_down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("play_down", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property play_over() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("play_over", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property epg_nom() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("epg_nom", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property epg_down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("epg_down", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property epg_over() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("epg_over", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property time_nom() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("time_nom", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property time_down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("time_down", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property time_over() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("time_over", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

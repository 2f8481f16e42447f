Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    '''   ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    ''' </summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("slope_velnenix.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Gen1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gen1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gen1W() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gen1W", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gen2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gen2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gen2W() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gen2W", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gen3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gen3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Gen3W() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Gen3W", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Keba1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Keba1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Keba1W() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Keba1W", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Keba2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Keba2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Keba2W() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Keba2W", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Keikaku() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Keikaku", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property KeikakuW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("KeikakuW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Hodo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Hodo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property HodoW() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HodoW", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Kigo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kigo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Kigo_B() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kigo_B", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Kigo_H() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Kigo_H", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

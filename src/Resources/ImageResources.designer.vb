Option Strict On
Option Explicit On

Imports System

Namespace Resources
'''<summary>
'''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
Friend Module ImageResources
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '<summary>
    '  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend ReadOnly Property ResourceManagerInstance() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("App.ImageResources", GetType(ImageResources).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '<summary>
    '  すべてについて、現在のスレッドの CurrentUICulture プロパティをオーバーライドします
    '  現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    '<summary>
    '  &lt;System.Drawing.Bitmap&gt; 型のローカライズされたリソースを検索します。
    '</summary>
    Friend ReadOnly Property RightArrowImage() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManagerInstance.GetObject("右", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  &lt;System.Drawing.Bitmap&gt; 型のローカライズされたリソースを検索します。
    '</summary>
    Friend ReadOnly Property LeftArrowImage() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManagerInstance.GetObject("左", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '<summary>
    '  &lt;System.Drawing.Bitmap&gt; 型のローカライズされたリソースを検索します。
    '</summary>
    Friend ReadOnly Property RulerImage() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManagerInstance.GetObject("縦分一定規", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
End Module
End Namespace

Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  Clase de recurso fuertemente tipado, para buscar cadenas traducidas, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module ImageResources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Devuelve la instancia de ResourceManager almacenada en caché utilizada por esta clase.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(Global.StringLookup.Resolve("Sšɠ̡чՠ٭ݬ࡯ज़੭୴౩൰๶འၧᅲ"), GetType(ImageResources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Reemplaza la propiedad CurrentUICulture del subproceso actual para todas las
        '''  búsquedas de recursos mediante esta clase de recurso fuertemente tipado.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Byte[].
        '''</summary>
        Friend ReadOnly Property HeadEnd_V11() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("Cůɨͬтը١ݛࡕळਰ"), resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Byte[].
        '''</summary>
        Friend ReadOnly Property HeadEnd_V9() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("BŬɩͣуի٠ݜࡔस"), resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Byte[].
        '''</summary>
        Friend ReadOnly Property HeadStart_V11() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("Eũɪͮњռ٦ݴࡱज़੕ଳర"), resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Byte[].
        '''</summary>
        Friend ReadOnly Property HeadStart_V9() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("DŮɫͭћճ٧ݷࡰड़੔ସ"), resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property picAbout() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("ĮħįįĩĲİŲħĮĩįįŷŷŴŸŴŲƵķĮķŢŹŦŬ" &
                            "žŤ­Ŭŝ,Ņŝ­ňĬųŀť"), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property picCopy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("ÍįŮįļĿġķĮķŢŹŦŬžŤ­Ŭŝ­Žř­ŮŦŃş" &
                            "ŸŹŤŢŦ"), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property picExit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("ňįňĭİĲŰġįįĩĲİŲħĮĩįįŷŷŴŸŴŲƵķĮķŢŹţŧŲħĿ" &
                            "ŲŰµŤŮŭ²u½Łř"), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property picFind() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("ĮħįįĩĲİŲħĮĩįįŷŷŴŸŴŲƵķĮķŢŹŦŬžť­ŢŤŮŴŢŮŭť" &
                            "ůťűŤŰűľ§Ũśş½ňŸţľ"), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property picFindNext() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("ňįňĭİĲŰġįįĩĲİŲħĮĩįįŷŷŴŸŴŲƵķĮķŢŹţŧŲħ" &
                            "Ŀųŵ¶ŤűťŲŻ­ŮŪŲħĿŤŮŴŢŮŭť"), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property picFindPrev() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("Íįŵ@ħŹŻŴľ¨ŦŲ®ŶħįįĩĲİŲħĮĩįįŷŷŴŸŴ" &
                            "ŲƵķĮķŢŹţŧŲħŰŤŮŴŢŮŭť"), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property picHomePage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("ňįňĭİĲŰġįįĩĲİŲħĮĩįįŷŷŴŸŴŲƵķĮķŢŹŦŬž" &
                            "t¹Ż®­Ŭž­ŤĿ¹Ż­ť±ŠŽŮŽŘƴŦŠŵ"), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property picMail() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("ňįňĭİĲŰġįįĩĲİŲħĮĩįįŷŷŴŸŴŲƵķĮķŢŹţŧŲħ" &
                            "ŦŦħźųŰ¶Ŧ­Ž­ť±šŮů"), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property picOpen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("ňįňĭİĲŰġįįĩĲİŲħĮĩįįŷŷŴŸŴŲŴŭĿŹŲš§" &
                            "ŴŹĿľ­ŤŹŴŤƟɹƵş­ŴŭŤ"), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property picSave() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("ňįňĭİĲŰġįįĩĲİŲħĮĩįįŷŷŴŸŴŲįķIميՊ"), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property picUpdate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(Global.StringLookup.Resolve("ňįňĭİĲŰġįįĩĲİŲħĮĩįįŷŷŴŸŴŲźķyͷħŴźȏɴķśŰŪŲħ" &
                            "ĿŦŦħ"), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

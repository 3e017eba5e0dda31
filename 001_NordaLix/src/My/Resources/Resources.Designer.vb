Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("NordaLix.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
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
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property _2003point2() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("_2003point2", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property _2004point3() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("_2004point3", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bmp101() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmp101", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bmp102() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmp102", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bmp103() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmp103", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bmp104() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmp104", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bmp105() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmp105", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bmp106() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmp106", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bmp107() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmp107", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bmp108() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmp108", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bmp109() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmp109", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000m1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000m1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000m2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000m2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000m3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000m3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000m4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000m4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000m5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000m5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000m6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000m6", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000m7() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000m7", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000m8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000m8", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000n1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000n1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000n2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000n2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000n3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000n3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000n4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000n4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000n5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000n5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000n6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000n6", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000n7() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000n7", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property i2000n8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("i2000n8", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ico100() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ico100", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_0() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_0", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_11", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_12", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_13() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_13", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_14() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_14", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_17() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_17", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_18() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_18", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_19() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_19", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_21", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_22() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_22", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_23() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_23", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_25() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_25", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_27() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_27", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_28() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_28", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_29() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_29", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_30() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_30", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_31() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_31", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_33() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_33", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_34() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_34", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_35() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_35", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_36() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_36", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_37() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_37", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_38() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_38", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_39() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_39", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_41() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_41", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_42() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_42", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_43() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_43", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_44() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_44", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_45() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_45", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_46() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_46", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_47() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_47", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_49() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_49", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_50() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_50", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_51() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_51", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_52() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_52", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_53() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_53", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_54() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_54", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_55() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_55", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_56() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_56", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_57() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_57", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_58() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_58", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_59() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_59", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_6", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_60() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_60", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_61() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_61", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_62() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_62", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_63() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_63", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_7() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_7", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_8", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property New_Mark_9() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("New_Mark_9", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str1() As String
            Get
                Return ResourceManager.GetString("str1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str200() As String
            Get
                Return ResourceManager.GetString("str200", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2000() As String
            Get
                Return ResourceManager.GetString("str2000", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2001() As String
            Get
                Return ResourceManager.GetString("str2001", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2002() As String
            Get
                Return ResourceManager.GetString("str2002", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2003() As String
            Get
                Return ResourceManager.GetString("str2003", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2004() As String
            Get
                Return ResourceManager.GetString("str2004", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2005() As String
            Get
                Return ResourceManager.GetString("str2005", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2006() As String
            Get
                Return ResourceManager.GetString("str2006", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2007() As String
            Get
                Return ResourceManager.GetString("str2007", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2008() As String
            Get
                Return ResourceManager.GetString("str2008", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2009() As String
            Get
                Return ResourceManager.GetString("str2009", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str201() As String
            Get
                Return ResourceManager.GetString("str201", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2010() As String
            Get
                Return ResourceManager.GetString("str2010", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2011() As String
            Get
                Return ResourceManager.GetString("str2011", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2012() As String
            Get
                Return ResourceManager.GetString("str2012", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2013() As String
            Get
                Return ResourceManager.GetString("str2013", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2014() As String
            Get
                Return ResourceManager.GetString("str2014", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2100() As String
            Get
                Return ResourceManager.GetString("str2100", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2101() As String
            Get
                Return ResourceManager.GetString("str2101", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2102() As String
            Get
                Return ResourceManager.GetString("str2102", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2103() As String
            Get
                Return ResourceManager.GetString("str2103", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2104() As String
            Get
                Return ResourceManager.GetString("str2104", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2105() As String
            Get
                Return ResourceManager.GetString("str2105", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2106() As String
            Get
                Return ResourceManager.GetString("str2106", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2107() As String
            Get
                Return ResourceManager.GetString("str2107", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2110() As String
            Get
                Return ResourceManager.GetString("str2110", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2111() As String
            Get
                Return ResourceManager.GetString("str2111", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2112() As String
            Get
                Return ResourceManager.GetString("str2112", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2200() As String
            Get
                Return ResourceManager.GetString("str2200", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2201() As String
            Get
                Return ResourceManager.GetString("str2201", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2202() As String
            Get
                Return ResourceManager.GetString("str2202", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2203() As String
            Get
                Return ResourceManager.GetString("str2203", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2204() As String
            Get
                Return ResourceManager.GetString("str2204", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2205() As String
            Get
                Return ResourceManager.GetString("str2205", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2206() As String
            Get
                Return ResourceManager.GetString("str2206", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2207() As String
            Get
                Return ResourceManager.GetString("str2207", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str2208() As String
            Get
                Return ResourceManager.GetString("str2208", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str300() As String
            Get
                Return ResourceManager.GetString("str300", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str301() As String
            Get
                Return ResourceManager.GetString("str301", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str302() As String
            Get
                Return ResourceManager.GetString("str302", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str303() As String
            Get
                Return ResourceManager.GetString("str303", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str304() As String
            Get
                Return ResourceManager.GetString("str304", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str305() As String
            Get
                Return ResourceManager.GetString("str305", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str306() As String
            Get
                Return ResourceManager.GetString("str306", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str400() As String
            Get
                Return ResourceManager.GetString("str400", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str401() As String
            Get
                Return ResourceManager.GetString("str401", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str402() As String
            Get
                Return ResourceManager.GetString("str402", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str403() As String
            Get
                Return ResourceManager.GetString("str403", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str404() As String
            Get
                Return ResourceManager.GetString("str404", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str405() As String
            Get
                Return ResourceManager.GetString("str405", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str406() As String
            Get
                Return ResourceManager.GetString("str406", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str407() As String
            Get
                Return ResourceManager.GetString("str407", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str411() As String
            Get
                Return ResourceManager.GetString("str411", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str412() As String
            Get
                Return ResourceManager.GetString("str412", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str413() As String
            Get
                Return ResourceManager.GetString("str413", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str414() As String
            Get
                Return ResourceManager.GetString("str414", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str415() As String
            Get
                Return ResourceManager.GetString("str415", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str416() As String
            Get
                Return ResourceManager.GetString("str416", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str417() As String
            Get
                Return ResourceManager.GetString("str417", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str418() As String
            Get
                Return ResourceManager.GetString("str418", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str419() As String
            Get
                Return ResourceManager.GetString("str419", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str420() As String
            Get
                Return ResourceManager.GetString("str420", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str421() As String
            Get
                Return ResourceManager.GetString("str421", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str422() As String
            Get
                Return ResourceManager.GetString("str422", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str423() As String
            Get
                Return ResourceManager.GetString("str423", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str424() As String
            Get
                Return ResourceManager.GetString("str424", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str425() As String
            Get
                Return ResourceManager.GetString("str425", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str426() As String
            Get
                Return ResourceManager.GetString("str426", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str427() As String
            Get
                Return ResourceManager.GetString("str427", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str428() As String
            Get
                Return ResourceManager.GetString("str428", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str429() As String
            Get
                Return ResourceManager.GetString("str429", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str430() As String
            Get
                Return ResourceManager.GetString("str430", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str431() As String
            Get
                Return ResourceManager.GetString("str431", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str432() As String
            Get
                Return ResourceManager.GetString("str432", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str433() As String
            Get
                Return ResourceManager.GetString("str433", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str434() As String
            Get
                Return ResourceManager.GetString("str434", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str435() As String
            Get
                Return ResourceManager.GetString("str435", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str436() As String
            Get
                Return ResourceManager.GetString("str436", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str437() As String
            Get
                Return ResourceManager.GetString("str437", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str438() As String
            Get
                Return ResourceManager.GetString("str438", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str439() As String
            Get
                Return ResourceManager.GetString("str439", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str440() As String
            Get
                Return ResourceManager.GetString("str440", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str441() As String
            Get
                Return ResourceManager.GetString("str441", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str442() As String
            Get
                Return ResourceManager.GetString("str442", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str443() As String
            Get
                Return ResourceManager.GetString("str443", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str444() As String
            Get
                Return ResourceManager.GetString("str444", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str445() As String
            Get
                Return ResourceManager.GetString("str445", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str446() As String
            Get
                Return ResourceManager.GetString("str446", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str447() As String
            Get
                Return ResourceManager.GetString("str447", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str448() As String
            Get
                Return ResourceManager.GetString("str448", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str449() As String
            Get
                Return ResourceManager.GetString("str449", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str450() As String
            Get
                Return ResourceManager.GetString("str450", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str451() As String
            Get
                Return ResourceManager.GetString("str451", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str452() As String
            Get
                Return ResourceManager.GetString("str452", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str453() As String
            Get
                Return ResourceManager.GetString("str453", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str454() As String
            Get
                Return ResourceManager.GetString("str454", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str455() As String
            Get
                Return ResourceManager.GetString("str455", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str456() As String
            Get
                Return ResourceManager.GetString("str456", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str457() As String
            Get
                Return ResourceManager.GetString("str457", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str458() As String
            Get
                Return ResourceManager.GetString("str458", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str459() As String
            Get
                Return ResourceManager.GetString("str459", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str460() As String
            Get
                Return ResourceManager.GetString("str460", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str461() As String
            Get
                Return ResourceManager.GetString("str461", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str462() As String
            Get
                Return ResourceManager.GetString("str462", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str463() As String
            Get
                Return ResourceManager.GetString("str463", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str465() As String
            Get
                Return ResourceManager.GetString("str465", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str466() As String
            Get
                Return ResourceManager.GetString("str466", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str467() As String
            Get
                Return ResourceManager.GetString("str467", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str468() As String
            Get
                Return ResourceManager.GetString("str468", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str469() As String
            Get
                Return ResourceManager.GetString("str469", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str470() As String
            Get
                Return ResourceManager.GetString("str470", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str471() As String
            Get
                Return ResourceManager.GetString("str471", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str472() As String
            Get
                Return ResourceManager.GetString("str472", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str500() As String
            Get
                Return ResourceManager.GetString("str500", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str501() As String
            Get
                Return ResourceManager.GetString("str501", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str502() As String
            Get
                Return ResourceManager.GetString("str502", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str503() As String
            Get
                Return ResourceManager.GetString("str503", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str504() As String
            Get
                Return ResourceManager.GetString("str504", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str505() As String
            Get
                Return ResourceManager.GetString("str505", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str506() As String
            Get
                Return ResourceManager.GetString("str506", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str507() As String
            Get
                Return ResourceManager.GetString("str507", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str508() As String
            Get
                Return ResourceManager.GetString("str508", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str509() As String
            Get
                Return ResourceManager.GetString("str509", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str510() As String
            Get
                Return ResourceManager.GetString("str510", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str511() As String
            Get
                Return ResourceManager.GetString("str511", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str512() As String
            Get
                Return ResourceManager.GetString("str512", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str540() As String
            Get
                Return ResourceManager.GetString("str540", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str541() As String
            Get
                Return ResourceManager.GetString("str541", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str551() As String
            Get
                Return ResourceManager.GetString("str551", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str600() As String
            Get
                Return ResourceManager.GetString("str600", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str701() As String
            Get
                Return ResourceManager.GetString("str701", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str702() As String
            Get
                Return ResourceManager.GetString("str702", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str703() As String
            Get
                Return ResourceManager.GetString("str703", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str704() As String
            Get
                Return ResourceManager.GetString("str704", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str705() As String
            Get
                Return ResourceManager.GetString("str705", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str706() As String
            Get
                Return ResourceManager.GetString("str706", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str707() As String
            Get
                Return ResourceManager.GetString("str707", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str708() As String
            Get
                Return ResourceManager.GetString("str708", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str709() As String
            Get
                Return ResourceManager.GetString("str709", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str710() As String
            Get
                Return ResourceManager.GetString("str710", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str711() As String
            Get
                Return ResourceManager.GetString("str711", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str712() As String
            Get
                Return ResourceManager.GetString("str712", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str713() As String
            Get
                Return ResourceManager.GetString("str713", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str714() As String
            Get
                Return ResourceManager.GetString("str714", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str715() As String
            Get
                Return ResourceManager.GetString("str715", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str716() As String
            Get
                Return ResourceManager.GetString("str716", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str717() As String
            Get
                Return ResourceManager.GetString("str717", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str718() As String
            Get
                Return ResourceManager.GetString("str718", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str900() As String
            Get
                Return ResourceManager.GetString("str900", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str901() As String
            Get
                Return ResourceManager.GetString("str901", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str902() As String
            Get
                Return ResourceManager.GetString("str902", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str903() As String
            Get
                Return ResourceManager.GetString("str903", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str904() As String
            Get
                Return ResourceManager.GetString("str904", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str905() As String
            Get
                Return ResourceManager.GetString("str905", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str906() As String
            Get
                Return ResourceManager.GetString("str906", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str907() As String
            Get
                Return ResourceManager.GetString("str907", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str908() As String
            Get
                Return ResourceManager.GetString("str908", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str909() As String
            Get
                Return ResourceManager.GetString("str909", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str910() As String
            Get
                Return ResourceManager.GetString("str910", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str911() As String
            Get
                Return ResourceManager.GetString("str911", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property str912() As String
            Get
                Return ResourceManager.GetString("str912", resourceCulture)
            End Get
        End Property
    End Module
End Namespace

Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class ResourceFile
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("RF_Programmer.ResourceFile", GetType(ResourceFile).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property Animazione_Neutra() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Animazione_Neutra", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Animazione_Jalvinex() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Animazione_Jalvinex", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CR95HF() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("CR95HF", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend Shared ReadOnly Property din_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("din_1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property din_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("din_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property din_3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("din_3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property din_4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("din_4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property din_5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("din_5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property mA() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mA", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ohm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ohm", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property omega_logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("omega_logo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property picture_I2C_RF_2_low() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("picture_I2C_RF_2_low", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property picture_I2C_RF_4_low() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("picture_I2C_RF_4_low", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property picture_I2C_RF_low() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("picture_I2C_RF_low", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Sonda2fili_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sonda2fili_1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Sonda3fili_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sonda3fili_1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Sonda4fili_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sonda4fili_1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property System_Windows_Forms_DataVisualization() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("System_Windows_Forms_DataVisualization", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        Friend Shared ReadOnly Property TC_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC_1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TC_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TC_3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC_3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TC_4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC_4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TC_5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC_5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Volt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Volt", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Windows_Critical_Stop() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Windows_Critical_Stop", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Windows_Ding() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Windows_Ding", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Windows_Hardware_Insert() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Windows_Hardware_Insert", resourceCulture)
            End Get
        End Property
    End Class
End Namespace

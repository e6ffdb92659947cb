' Declares the callback signatures and event-argument types used when asynchronous
' report-execution calls finish, so a caller can subscribe a handler and read the call's outputs
' after the operation completes. Each event-argument class receives the call's outputs as one
' untyped object array, plus the error, cancel flag and caller state. It hands the last three to
' AsyncCompletedEventArgs and exposes the array slots through typed read-only properties. Every
' property checks the stored error and cancel flag first, so outputs can be read only after a
' successful, uncancelled call. The Logoff and LogonUser handlers take the plain
' AsyncCompletedEventArgs, which carries no outputs.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ReportExecutionService
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub FindStringCompletedEventHandler(ByVal sender As Object, ByVal e As FindStringCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetDocumentMapCompletedEventHandler(ByVal sender As Object, ByVal e As GetDocumentMapCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetExecutionInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetExecutionInfoCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub GetRenderResourceCompletedEventHandler(ByVal sender As Object, ByVal e As GetRenderResourceCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub ListRenderingExtensionsCompletedEventHandler(ByVal sender As Object, ByVal e As ListRenderingExtensionsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub ListSecureMethodsCompletedEventHandler(ByVal sender As Object, ByVal e As ListSecureMethodsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub LoadDrillthroughTargetCompletedEventHandler(ByVal sender As Object, ByVal e As LoadDrillthroughTargetCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub LoadReportCompletedEventHandler(ByVal sender As Object, ByVal e As LoadReportCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub LoadReportDefinitionCompletedEventHandler(ByVal sender As Object, ByVal e As LoadReportDefinitionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub LogoffCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub LogonUserCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub NavigateBookmarkCompletedEventHandler(ByVal sender As Object, ByVal e As NavigateBookmarkCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929")>  _
    Public Delegate Sub NavigateDocumentMapCompletedEventHandler(ByVal sender As Object, ByVal e As NavigateDocumentMapCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class NavigateBookmarkCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the outputs by position: index 0 is the integer result and index 1 is the unique
        ''' name; the constructor stores the array reference it is given.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in the same assembly can build these arguments; the base class
        ''' keeps the error, cancel flag and user state that each property checks later.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' RaiseExceptionIfNecessary throws InvalidOperationException if the call was
                ' cancelled, or TargetInvocationException wrapping the error if it failed, so a
                ' failed call never reaches the array read below.
                Me.RaiseExceptionIfNecessary
                ' CType unboxes slot 0; a slot holding Nothing converts to 0, while a missing
                ' array or one shorter than one element throws on the index instead.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property UniqueName() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' Slot 1 is converted to String, so a Nothing slot yields Nothing rather than an
                ' empty string.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.17929"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class SortCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout with three outputs: index 0 is the integer result, index 1 the report item
        ''' string and index 2 the page count.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The caller must fill the array in the slot order the properties read, since nothing here
        ''' checks its length or element types.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Because the check runs before every read, reading Result after a cancelled sort
                ' throws rather than returning 0.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property ReportItem() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),String)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property NumPages() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Example: with results holding 1, "item" and 12, NumPages returns 12, ReportItem
                ' returns "item" and Result returns 1.
                Return CType(Me.results(2),Integer)
            End Get
        End Property
    End Class
End Namespace

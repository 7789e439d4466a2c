Option Strict On
Option Explicit On

Imports RemObjects.SDK
Imports RemObjects.SDK.Types
Imports RemObjects.SDK.Server
Imports System.Reflection

Imports Microsoft.VisualBasic

Namespace SmartIMSLibrary
''' <summary>
''' User record carrying a user ID and a session ID; the chat service fills both but sends other
''' clients copies with the session ID blanked.
''' </summary>
<Serializable(), Remotable(ActivatorClass:=GetType(TUserInfo_Activator))>
<Obfuscation(Exclude:=True)>
Public Class TUserInfo
	Inherits ComplexType
	
	Private ___UserID As String
	Private ___SessionID As String
	
	''' <summary>
	''' Both properties are streamed as wide (Unicode) strings.
	''' </summary>
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property UserID As String
		Get
			Return ___UserID
		End Get
		Set(value As String)
			___UserID = value
			' Setters notify ComplexType of the change after storing the value.
			MyBase.TriggerPropertyChanged("UserID")
		End Set
	End Property
	
	<StreamAs(StreamingFormat.WideString)>
	Public Overridable Property SessionID As String
		Get
			Return ___SessionID
		End Get
		Set(value As String)
			___SessionID = value
			MyBase.TriggerPropertyChanged("SessionID")
		End Set
	End Property
	
	''' <summary>
	''' With strict order UserID is read before SessionID, otherwise the order is reversed;
	''' WriteComplex uses the same two orders, so each read matches how the record was written.
	''' </summary>
	Public Overrides Sub ReadComplex(serializer As Serializer)
		Dim __strictOrder as Boolean = serializer.RecordStrictOrder
		If (__strictOrder) Then
			UserID = serializer.ReadWideString("UserID")
			SessionID = serializer.ReadWideString("SessionID")
		Else 
			SessionID = serializer.ReadWideString("SessionID")
			UserID = serializer.ReadWideString("UserID")
		End If
		
	End Sub
	
	Public Overrides Sub WriteComplex(serializer As Serializer)
		Dim __strictOrder as Boolean = serializer.RecordStrictOrder
		If (__strictOrder) Then
			serializer.WriteWideString("UserID", UserID)
			serializer.WriteWideString("SessionID", SessionID)
		Else 
			serializer.WriteWideString("SessionID", SessionID)
			serializer.WriteWideString("UserID", UserID)
		End If
		
	End Sub
	
End Class

<Obfuscation(Exclude:=True, ApplyToMembers:=False)>
Public Class TUserInfo_Activator
	Implements ITypeActivator
	
	''' <summary>
	''' Gives the SDK an empty TUserInfo to populate during deserialization.
	''' </summary>
	Public Function CreateInstance() As Object Implements ITypeActivator.CreateInstance
		Return New TUserInfo()
	End Function

	
End Class
End Namespace

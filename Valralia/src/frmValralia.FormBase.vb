Imports Microsoft.Win32.TaskScheduler
Imports UnifiedCarts
Imports System.Threading
Imports System.Drawing.Printing
Imports System.Management
Imports System.Web.HttpUtility
Imports RalleBex
Imports ComponentOwl.BetterListView
Imports Microsoft.Web.WebView2.Core
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports Newtonsoft.Json
Imports CookComputing.XmlRpc
Imports System.Web
Imports System.Security.Cryptography
Imports System.Net.Http
Imports WooCommerceNET.WooCommerce.v2


Partial Public Class frmValralia

    Inherits System.Windows.Forms.Form

End Class

' Reads and writes Shopify products for a generic item model through the ShopifySharp services.
' GetRecords and SaveRecord start the async helpers and wait for them by polling every 100 ms
' while pumping Windows Forms messages. GetAllProducts pages through the catalogue by cursor.
' StoreProduct maps a GEItem to a product with one variant, creates or updates it, then calls
' uploadImage for the main picture. Every call reads the shared _ShopifyConnection for the API
' address and token.
Imports ShopifySharp
Imports System.Net.NetworkInformation
Imports System.IO
Imports ShopifySharp.Filters
Imports System.Threading
Imports System.Windows.Forms
Imports RalleBex.Tables.GenericEntites
Imports RalleBex
Imports System.Security.Authentication
Imports Newtonsoft.Json

Namespace Shopify.Tables
	Partial Public Class product
		Inherits ShopifyObject

		Public Overrides Function GetRecords(Optional ByVal dicCriteria As System.Collections.Generic.Dictionary(Of String, String) = Nothing) As Object()
			Try
				' Without a connection there is nothing to query, so Nothing is returned; callers
				' must treat Nothing as "no result".
				If IsNothing(_ShopifyConnection) Then
					Return Nothing
				Else
					Dim oCriteria As New ProductListFilter

					Dim oTask = GetAllProducts(oCriteria)
					' Polling with DoEvents instead of blocking on Result keeps the message loop
					' running, which the helpers' Await continuations need when they are started
					' on the UI thread.
					While Not (oTask.IsCompleted)
						System.Threading.Tasks.Task.Delay(100).Wait()
						System.Windows.Forms.Application.DoEvents()
					End While
					' A faulted task gives Nothing, and the empty Catch below also ends the
					' function with Nothing, so callers cannot tell an error from an empty read.
					If Not (oTask.IsFaulted) Then
						Return oTask.Result.ToArray
					Else
						Return Nothing
					End If
				End If
			Catch ex As Exception

			End Try
		End Function

		Public Overrides Function Store() As Boolean

		End Function

		''' <summary>
		''' The result is False when the task faults, otherwise StoreProduct's own result, which
		''' already turns exceptions into False.
		''' </summary>
		Public Function SaveRecord(ByVal grItem As GEItem, ByVal bNewRecord As Boolean, ByVal oParams As GEItemParams, ByRef _LogErrors As clsErrorLogging) As Boolean
			Dim oTask As Task(Of Boolean) = StoreProduct(grItem, oParams)
			While Not (oTask.IsCompleted)
				System.Threading.Tasks.Task.Delay(100).Wait()
				System.Windows.Forms.Application.DoEvents()
			End While
			If oTask.IsFaulted = False Then
				Return oTask.Result
			Else
				Return False
			End If
		End Function

		Public Overrides Function RemoveRecords() As Boolean

		End Function

		Protected Async Function GetAllProducts(Optional oCriteria As ProductListFilter = Nothing) As Task(Of List(Of ShopifySharp.Product))

			Try

				If IsNothing(oCriteria) Then oCriteria = New ProductListFilter

				Dim oService As New ProductService(_ShopifyConnection.api_url, _ShopifyConnection.token)
				Dim iCount As Integer = 1
				' The count only sizes the loop; if counting fails iCount stays 1, so one page is
				' still requested.
				Dim oTaskCount = oService.CountAsync()
				While Not (oTaskCount.IsCompleted)
					Await System.Threading.Tasks.Task.Delay(100)
					System.Windows.Forms.Application.DoEvents()
				End While
				If oTaskCount.IsFaulted = False Then
					iCount = oTaskCount.Result
				End If
				Dim oProducts As New List(Of ShopifySharp.Product)
				Dim iLimit As Integer = 250
				oCriteria.Limit = iLimit
				' This is ceiling division: 501 products give 501 \ 250 = 2, plus 1 for the
				' remainder, so 3 pages; 0 products give 0 pages and an empty list.
				Dim iPageCount As Integer = If((iCount Mod iLimit) > 0, iCount \ iLimit + 1, iCount \ iLimit)
				Dim oFilter As ShopifySharp.Lists.ListFilter(Of ShopifySharp.Product) = oCriteria
				For i As Integer = 1 To iPageCount
					Dim oTask = oService.ListAsync(oFilter, False)

					While Not (oTask.IsCompleted)
						Await System.Threading.Tasks.Task.Delay(100)
						System.Windows.Forms.Application.DoEvents()
					End While
					Dim oVal As Object
					If oTask.IsFaulted = False Then
						oVal = oTask.Result.Items
					Else
						' A failed page shows a message box and discards the pages already read by
						' returning Nothing.
						MsgBox(oTask.Exception.Message)
						Return Nothing
					End If
					oProducts.AddRange(oVal)
					' Paging is cursor based: each next filter comes from the previous result, and
					' the loop stops early when no further page exists, even if the count
					' predicted more.
					If Not oTask.Result.HasNextPage Then Exit For
					oFilter = oTask.Result.GetNextPageFilter(iLimit)
				Next
				Return oProducts
			Catch ex As Exception
				Throw New Exception(ex.Message, ex)
			End Try

		End Function

		Protected Async Function StoreProduct(grItem As GEItem, oParams As GEItemParams) As Task(Of Boolean)
			Try
				'need to create a product and variants to store the item in Shopify
				Dim oProductService As New ProductService(_ShopifyConnection.api_url, _ShopifyConnection.token)

				'Here we set the pricing for the product
				'this takes the pricing and sets it to the Shopify native pricing fields (price, cost)
				Dim oPrices As IEnumerable(Of PresentmentPrice) = New List(Of PresentmentPrice) From {New PresentmentPrice With {.Price = New Price With {.Amount = grItem.pricing(0).exPrice}}}

				' Only the first pricing entry is used, both as the variant price and as the
				' presentment price, so pricing must hold at least one element.
				Dim oProductVariants As IEnumerable(Of Object) = New List(Of ProductVariant) From {
					New ProductVariant With {.SKU = grItem.sku,
										.Price = grItem.pricing(0).exPrice,
										.Taxable = True,
										.Weight = grItem.weightField,
										.InventoryQuantity = grItem.quantityAvailableField,
										.InventoryManagement = "shopify",
										.PresentmentPrices = oPrices}}

				Dim oImages As IEnumerable(Of ProductImage) = New List(Of ProductImage)
				' The Id comes from externalIdField through CLng, so for an update it must be the
				' existing Shopify product id. Images stays empty because pictures are sent
				' separately by uploadImage.
				Dim oProduct As New ShopifySharp.Product With {.Id = CLng(grItem.externalIdField),
											.Title = grItem.displayNameField,
											.BodyHtml = grItem.webDescriptionField,
											 .Status = "active",
											 .UpdatedAt = grItem.lastModifiedDateField,
											 .Variants = DirectCast(oProductVariants, IEnumerable(Of ProductVariant)),
											 .Images = oImages}

				If Not (IsNothing(grItem.manufacturer)) Then
					oProduct.Vendor = grItem.manufacturer.displayNameField
				End If

				Try
					Dim oTask As Task(Of ShopifySharp.Product)
					' oParams.NewRecord, not the Id, chooses between create and update.
					If oParams.NewRecord = True Then
						oTask = oProductService.CreateAsync(oProduct)
					Else
						oTask = oProductService.UpdateAsync(oProduct.Id.Value, oProduct)
					End If

					While Not (oTask.IsCompleted)
						Await System.Threading.Tasks.Task.Delay(100)
						System.Windows.Forms.Application.DoEvents()
					End While
					Dim bSuccess As Boolean = Not (oTask.IsFaulted)

					' The image goes up only after a successful save because it needs the Id of
					' the returned product; the upload's outcome then becomes the overall result.
					If bSuccess = True AndAlso IsNothing(grItem.mainImage) = False AndAlso grItem.mainImage.encoded_image.Trim.Length > 0 Then
						Dim oImageTask = uploadImage(oTask.Result, grItem, _ShopifyConnection.api_url, _ShopifyConnection.token, oParams)

						While Not (oImageTask.IsCompleted)
							Await System.Threading.Tasks.Task.Delay(100)
							System.Windows.Forms.Application.DoEvents()
						End While
						bSuccess = oImageTask.Result
					End If

					Return bSuccess
				Catch ex As Exception
					Throw New Exception(ex.Message, ex)
				End Try

			Catch ex As Exception
				' Exceptions rethrown by the inner block end up here, so any failure while
				' building or saving yields False.
				Return False
			End Try

		End Function

		Protected Async Function uploadImage(clProduct As ShopifySharp.Product, grItem As GEItem, domain As String, accessToken As String, oParams As GEItemParams) As Task(Of Boolean)
			Try

				' The image check is repeated here so that, with no usable image, the method
				' returns True without calling the service.
				If IsNothing(grItem.mainImage) = False AndAlso grItem.mainImage.encoded_image.Trim.Length > 0 Then
					'since versions 4.7.2407.12 will not support the inclusion of images in the product object unless they are accessed through the API
					'so now we have to utilize the ProductImageService to store/update the images here

					Dim oImageService As New ProductImageService(domain, accessToken)
					' Position 1 places this image first, and Attachment sends the image data
					' exactly as held in encoded_image.
					Dim image As ProductImage = New ProductImage() With {
							.Position = 1,
						.ProductId = clProduct.Id,
							.Attachment = grItem.mainImage.encoded_image,  'The image data to attach
							.Filename = grItem.mainImage.name ' The file name to use for the image
						}

					Dim oTask = oImageService.CreateAsync(clProduct.Id.Value, image)

					While Not (oTask.IsCompleted)
						Await System.Threading.Tasks.Task.Delay(100)
						System.Windows.Forms.Application.DoEvents()
					End While
					' Success means only that the create task did not fault; the returned image is
					' not inspected.
					Return Not (oTask.IsFaulted)
				Else
					Return True
				End If
			Catch ex As Exception
				Return False
			End Try

		End Function

	End Class
End Namespace

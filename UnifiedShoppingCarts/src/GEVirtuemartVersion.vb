' Keeps the VirtueMart database schema in step with this application. The constructor records the
' table prefix and the running assembly's title and four-part version. RunUpgrades compares the
' recorded version (_major, _minor, _build, _revision) against an ascending chain of thresholds,
' and only the first threshold above the recorded version fires. So each call queues a single step
' in a geVersionParams, either adding one column or running one SQL statement, and hands it to
' RunGenericUpgrades. Later steps rely on columns that earlier steps created. Once no threshold is
' above the recorded version, the call stamps the running application's version instead.
Imports RalleBex

Public Class GEVirtuemartVersion : Inherits clsGEVersionControl

	Public Sub New(ByVal sTableHeader As String)
		MyBase.New(sTableHeader)
		JOOMLA_TABLE_HEADER = sTableHeader
		' The current version comes from the running assembly's version attribute through
		' My.Application.Info. So the Else branch of RunUpgrades stamps whatever version the
		' executable was built with, and Title supplies the application name.
		Dim e As Global.Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info
		_Application_Name = e.Title
		_Current_Version_Major = e.Version.Major
		_Current_Version_Minor = e.Version.Minor
		_Current_Version_Build = e.Version.Build
		_Current_Version_Revision = e.Version.Revision
		e = Nothing
	End Sub

	''' <summary>
	''' Applies at most one pending schema step per call. The ElseIf chain must stay in ascending
	''' threshold order, because only the first true test runs: a threshold lower than one above it
	''' in the chain can never fire, since any version below it is already caught by the earlier
	''' test. A new step belongs at the end with a threshold above 4.0.3.11.0.
	''' </summary>
	Protected Overrides Function RunUpgrades() As Boolean

		' geVersion collects the single target version and task chosen below; TableHeader is the
		' prefix joined onto each table name.
		Dim geVersion As New geVersionParams
		Dim TableHeader As String = JOOMLA_TABLE_HEADER


		Dim iVersion As Double = CreateBuildString(_major, _minor, _build, _revision)

		If iVersion < CreateBuildString(1D, 0D, 6, 0) Then

			'We need to add field customlistid to virtuemart_categories table
			Call geVersion.SetVersion(1D, 0D, 6, 0)
			' Each branch first sets the version this step brings the schema to, then queues its
			' task. For AddField the arguments are the column name, its definition, the prefixed
			' table and an empty SQL string. This customlistid column is renamed to external_id by
			' the 3.0.3.9.1 step, which depends on it existing.
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "customlistid", "INT NOT NULL", TableHeader & "virtuemart_categories", "")

		ElseIf iVersion < CreateBuildString(1D, 0D, 7, 0) Then

			'We need to add field extra_field_5 to virtuemart_userinfo table
			Call geVersion.SetVersion(1D, 0D, 7, 0)
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "extra_field_5", "CHAR( 1 ) NULL DEFAULT NULL", TableHeader & "virtuemart_userinfos", "")
		ElseIf iVersion < CreateBuildString(2.0, 0, 4, 7) Then

			'We need to add field customlistid to virtuemart_manufacturers table
			Call geVersion.SetVersion(2.0, 0, 4, 7)
			' This customlistid column is renamed to external_id by the 3.0.3.9.2 step.
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "customlistid", "INT NOT NULL;", TableHeader & "virtuemart_manufacturers", "")

		ElseIf iVersion < CreateBuildString(3.0, 0, 0, 20) Then

			'We need to add field row_version to virtuemart_products table
			Call geVersion.SetVersion(3.0, 0, 0, 20)
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "row_version", "varchar(32) NOT NULL", TableHeader & "virtuemart_products", "")

		ElseIf iVersion < CreateBuildString(3.0, 0, 0, 28) Then

			'We need to add field external_id to virtuemart_products table
			Call geVersion.SetVersion(3.0, 0, 0, 28)
			' external_id starts as an integer column here and on userinfos, orders,
			' userfield_values, shoppergroups, users, shipmentmethods and paymentmethods; the
			' 3.0.3.9.x steps later turn each into VARCHAR(38).
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", "integer NOT NULL", TableHeader & "virtuemart_products", "")

		ElseIf iVersion < CreateBuildString(3.0, 0, 0, 29) Then

			'We need to add field external_id to virtuemart_userinfos table
			Call geVersion.SetVersion(3.0, 0, 0, 29)
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", "integer NOT NULL", TableHeader & "virtuemart_userinfos", "")

		ElseIf iVersion < CreateBuildString(3.0, 0, 0, 30) Then

			'We need to add field external_id to virtuemart_orders table
			Call geVersion.SetVersion(3.0, 0, 0, 30)
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", "integer NOT NULL", TableHeader & "virtuemart_orders", "")

		ElseIf iVersion < CreateBuildString(3.0, 0, 2, 46) Then

			'We need to add field external_id to virtuemart_userfield_values table
			Call geVersion.SetVersion(3.0, 0, 2, 46)
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", "integer NOT NULL", TableHeader & "virtuemart_userfield_values", "")

		ElseIf iVersion < CreateBuildString(3.0, 0, 2, 47) Then

			'We need to add field external_id to virtuemart_shoppergroups table
			Call geVersion.SetVersion(3.0, 0, 2, 47)
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", "integer NOT NULL", TableHeader & "virtuemart_shoppergroups", "")

		ElseIf iVersion < CreateBuildString(3.0, 0, 2, 50) Then

			'We need to add field external_id to users table
			Call geVersion.SetVersion(3.0, 0, 2, 50)
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", "integer NOT NULL", TableHeader & "users", "")

		ElseIf iVersion < CreateBuildString(3.0, 0, 2, 58) Then

			'We need to add field external_id to virtuemart_shipmentmethods table
			Call geVersion.SetVersion(3.0, 0, 2, 58)
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", "integer NOT NULL", TableHeader & "virtuemart_shipmentmethods", "")

		ElseIf iVersion < CreateBuildString(3.0, 2, 26, 0) Then

			'We need to add field external_id to virtuemart_paymentmethods table
			Call geVersion.SetVersion(3.0, 2, 26, 0)
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", "integer NOT NULL", TableHeader & "virtuemart_paymentmethods", "")


		ElseIf iVersion < CreateBuildString(3.0, 2, 56, 0) Then

			'We need to add field mf_subtitle to virtuemart_manufacturers_en_gb table
			Call geVersion.SetVersion(3.0, 2, 56, 0)

			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "mf_subtitle", "VARCHAR(255) Not NULL", TableHeader & "virtuemart_manufacturers_en_gb", "")


		ElseIf iVersion < CreateBuildString(3.0, 2, 56, 1) Then

			'We need to add field mf_mac_loc to virtuemart_manufacturers_en_gb table
			Call geVersion.SetVersion(3.0, 2, 56, 1)

			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "mf_mac_loc", "VARCHAR(255) Not NULL", TableHeader & "virtuemart_manufacturers_en_gb", "")

		ElseIf iVersion < CreateBuildString(3.0, 2, 59, 1) Then

			'We need to add field ns_cust_external_id to users table
			Call geVersion.SetVersion(3.0, 2, 59, 1)

			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "ns_cust_external_id", "INT(11) Not NULL AFTER `external_id`", TableHeader & "users", "")

		ElseIf iVersion < CreateBuildString(3.0, 2, 59, 2) Then

			'We need to add field ns_contact_external_id to users table
			Call geVersion.SetVersion(3.0, 2, 59, 2)

			' Needs ns_cust_external_id from the 3.0.2.59.1 step, so these two steps cannot swap
			' places.
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "ns_contact_external_id", "INT(11) Not NULL AFTER `ns_cust_external_id`", TableHeader & "users", "")

		ElseIf iVersion < CreateBuildString(3.0, 2, 59, 3) Then

			'We need to add field  ns_cust_address_external_id  to virtuemart_userinfos table
			Call geVersion.SetVersion(3.0, 2, 59, 3)

			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "ns_cust_address_external_id", "INT(11) Not NULL AFTER `external_id`", TableHeader & "virtuemart_userinfos", "")

		ElseIf iVersion < CreateBuildString(3.0, 2, 59, 4) Then

			'We need to add field ns_contact_address_external_id to virtuemart_userinfos table
			Call geVersion.SetVersion(3.0, 2, 59, 4)

			' Needs the column added by the 3.0.2.59.3 step.
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "ns_contact_address_external_id", "INT(11) Not NULL AFTER `ns_cust_address_external_id`", TableHeader & "virtuemart_userinfos", "")

		ElseIf iVersion < CreateBuildString(3.0, 2, 59, 5) Then

			'We need to add field primary_user_id to virtuemart_userinfos table
			Call geVersion.SetVersion(3.0, 2, 59, 5)

			' primary_user_id separates customer-level rows (0 or NULL) from contact-level rows
			' (above 0) in the data-copy steps that follow.
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "primary_user_id", "integer NOT NULL", TableHeader & "virtuemart_userinfos", "")


		ElseIf iVersion < CreateBuildString(3.0, 2, 59, 6) Then

			' From here the RunNonQuery steps leave field name, definition and table empty and
			' carry the whole statement in the last argument, so the flag passed at the end of the
			' method is False for them. This copy needs ns_cust_external_id (3.0.2.59.1) and
			' primary_user_id (3.0.2.59.5) to be present already.
			Call geVersion.SetVersion(3.0, 2, 59, 6)

			'set customer-level(primary_user_id=0) ns_cust_external_id to be the existing external_id
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.RunNonQuery, "", "", "", "UPDATE " & TableHeader & "users SET `ns_cust_external_id` = `external_id` WHERE id IN (SELECT virtuemart_user_id FROM " & TableHeader & "virtuemart_userinfos WHERE primary_user_id = 0 OR primary_user_id IS NULL)")


		ElseIf iVersion < CreateBuildString(3.0, 2, 59, 7) Then

			' Rows the previous step did not update are matched by ns_cust_external_id = 0. This
			' relies on the column having been filled with 0 when it was added as INT NOT NULL
			' with no default.
			Call geVersion.SetVersion(3.0, 2, 59, 7)

			'set contact-level(ns_cust_external_id=0) ns_contact_external_id to be the existing external_id
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.RunNonQuery, "", "", "", "UPDATE " & TableHeader & "users SET `ns_contact_external_id` = `external_id` WHERE `ns_cust_external_id` = 0;")


		ElseIf iVersion < CreateBuildString(3.0, 2, 59, 8) Then

			' Mirrors the users copy at the address level; rows with a negative primary_user_id
			' match neither this step nor the next.
			Call geVersion.SetVersion(3.0, 2, 59, 8)

			'set customer-level(primary_user_id=0) ns_cust_address_external_id to be the existing external_id
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.RunNonQuery, "", "", "", "UPDATE " & TableHeader & "virtuemart_userinfos SET `ns_cust_address_external_id` = `external_id` WHERE (`primary_user_id` = 0 OR primary_user_id IS NULL);")


		ElseIf iVersion < CreateBuildString(3.0, 2, 59, 9) Then

			Call geVersion.SetVersion(3.0, 2, 59, 9)

			'set contact-level(primary_user_id>0) ns_contact_address_external_id to be the existing external_id
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.RunNonQuery, "", "", "", "UPDATE " & TableHeader & "virtuemart_userinfos SET `ns_contact_address_external_id` = `external_id` WHERE `primary_user_id` > 0;")


		ElseIf iVersion < CreateBuildString(3.0, 3, 9, 1) Then

			Call geVersion.SetVersion(3.0, 3, 9, 1)

			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.RunNonQuery, "", "", "", "ALTER TABLE " & TableHeader & "virtuemart_categories CHANGE customlistid external_id VARCHAR(38);")


		ElseIf iVersion < CreateBuildString(3.0, 3, 9, 2) Then

			Call geVersion.SetVersion(3.0, 3, 9, 2)

			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.RunNonQuery, "", "", "", "ALTER TABLE " & TableHeader & "virtuemart_manufacturers CHANGE customlistid external_id VARCHAR(38);")


		ElseIf iVersion < CreateBuildString(3.0, 3, 9, 3) Then

			Call geVersion.SetVersion(3.0, 3, 9, 3)

			'Increase the length of the external_id column in the virtuemart_products table to 38 characters
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.RunNonQuery, "", "", "", "ALTER TABLE " & TableHeader & "virtuemart_products MODIFY external_id VARCHAR(38);")


		ElseIf iVersion < CreateBuildString(3.0, 3, 9, 4) Then

			Call geVersion.SetVersion(3.0, 3, 9, 4)

			' MODIFY keeps the column name but replaces its definition, so the integer external_id
			' from the earlier steps becomes a nullable VARCHAR(38) holding its old value as text;
			' the following steps repeat this per table.
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.RunNonQuery, "", "", "", "ALTER TABLE " & TableHeader & "virtuemart_userinfos MODIFY external_id VARCHAR(38);")


		ElseIf iVersion < CreateBuildString(3.0, 3, 9, 5) Then

			Call geVersion.SetVersion(3.0, 3, 9, 5)

			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.RunNonQuery, "", "", "", "ALTER TABLE " & TableHeader & "virtuemart_orders MODIFY external_id VARCHAR(38);")


		ElseIf iVersion < CreateBuildString(3.0, 3, 9, 6) Then

			Call geVersion.SetVersion(3.0, 3, 9, 6)

			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.RunNonQuery, "", "", "", "ALTER TABLE " & TableHeader & "virtuemart_userfield_values MODIFY external_id VARCHAR(38);")


		ElseIf iVersion < CreateBuildString(3.0, 3, 9, 7) Then

			Call geVersion.SetVersion(3.0, 3, 9, 7)

			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.RunNonQuery, "", "", "", "ALTER TABLE " & TableHeader & "virtuemart_shoppergroups MODIFY external_id VARCHAR(38);")


		ElseIf iVersion < CreateBuildString(3.0, 3, 9, 8) Then

			Call geVersion.SetVersion(3.0, 3, 9, 8)

			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.RunNonQuery, "", "", "", "ALTER TABLE " & TableHeader & "users MODIFY external_id VARCHAR(38);")


		ElseIf iVersion < CreateBuildString(3.0, 3, 9, 9) Then

			Call geVersion.SetVersion(3.0, 3, 9, 9)

			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.RunNonQuery, "", "", "", "ALTER TABLE " & TableHeader & "virtuemart_shipmentmethods MODIFY external_id VARCHAR(38);")


		ElseIf iVersion < CreateBuildString(3.0, 3, 9, 10) Then

			Call geVersion.SetVersion(3.0, 3, 9, 10)

			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.RunNonQuery, "", "", "", "ALTER TABLE " & TableHeader & "virtuemart_paymentmethods MODIFY external_id VARCHAR(38);")


		ElseIf iVersion < CreateBuildString(3.0, 3, 9, 11) Then

			Call geVersion.SetVersion(3.0, 3, 9, 11)

			' Unlike the earlier external_id columns, this one is created directly as a nullable
			' VARCHAR(38).
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "external_id", "VARCHAR(38)", TableHeader & "virtuemart_calcs", "")


		ElseIf iVersion < CreateBuildString(3.0, 3, 9, 12) Then

			Call geVersion.SetVersion(3.0, 3, 9, 12)

			' The AFTER clause needs product_sku to exist on the products table.
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "search_product_sku", "VARCHAR(38) NOT NULL AFTER `product_sku`", TableHeader & "virtuemart_products", "")


		ElseIf iVersion < CreateBuildString(3.0, 3, 9, 13) Then

			Call geVersion.SetVersion(3.0, 3, 9, 13)

			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "version", "VARCHAR(8) NOT NULL", TableHeader & "virtuemart_products", "")

		ElseIf iVersion < CreateBuildString(4.0, 3, 11, 0) Then

			Call geVersion.SetVersion(4.0, 3, 11, 0)
			' The threshold jumps to major version 4, so any recorded 3.x version past 3.0.3.9.13
			' lands here.
			Call geVersion.SetTasks(geVersionParams.AvailableFunctions.AddField, "has_discount", "Integer NOT NULL", TableHeader & "virtuemart_products", "")

		Else

			' No threshold is above the recorded version: record the running assembly's version
			' instead of queuing a task, and report success when SetVersion returns nonzero. This
			' path never reaches RunGenericUpgrades.
			Return (SetVersion(_Current_Version_Major, _Current_Version_Minor, _Current_Version_Build, _Current_Version_Revision) <> 0)

		End If


		' Runs the single queued task. The second argument is True only when a column name was
		' queued, which holds for the AddField branches and not for the RunNonQuery ones.
		Return RunGenericUpgrades(geVersion, geVersion.FieldName.Trim.Length > 0)

	End Function


End Class

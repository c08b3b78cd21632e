-- Stand-in schema: the VirtueMart site that a NetSuite profile pairs with (database virtuemart_netsuite), loaded after
-- virtuemart.sql. The run checks such a site with DBVersionControl.oldCheckVersion, which has no schema steps, so the
-- site already holds the columns that the NetSuite steps (clsVM_to_NS_*) and the VirtueMart table classes read and
-- write: those that the program's VirtueMart upgrade (GEVirtuemartVersion) leaves on the other pairings' shops.
ALTER TABLE `jos_users` ADD COLUMN IF NOT EXISTS `external_id` VARCHAR(38) NULL,
  ADD COLUMN IF NOT EXISTS `ns_cust_external_id` INT(11) NOT NULL AFTER `external_id`,
  ADD COLUMN IF NOT EXISTS `ns_contact_external_id` INT(11) NOT NULL AFTER `ns_cust_external_id`;
ALTER TABLE `jos_virtuemart_userinfos` ADD COLUMN IF NOT EXISTS `extra_field_5` CHAR(1) NULL DEFAULT NULL,
  ADD COLUMN IF NOT EXISTS `external_id` VARCHAR(38) NULL,
  ADD COLUMN IF NOT EXISTS `ns_cust_address_external_id` INT(11) NOT NULL AFTER `external_id`,
  ADD COLUMN IF NOT EXISTS `ns_contact_address_external_id` INT(11) NOT NULL AFTER `ns_cust_address_external_id`,
  ADD COLUMN IF NOT EXISTS `primary_user_id` INT NOT NULL;
ALTER TABLE `jos_virtuemart_products` ADD COLUMN IF NOT EXISTS `row_version` VARCHAR(32) NOT NULL,
  ADD COLUMN IF NOT EXISTS `external_id` VARCHAR(38) NULL,
  ADD COLUMN IF NOT EXISTS `search_product_sku` VARCHAR(38) NOT NULL AFTER `product_sku`,
  ADD COLUMN IF NOT EXISTS `version` VARCHAR(8) NOT NULL,
  ADD COLUMN IF NOT EXISTS `has_discount` INT NOT NULL;
ALTER TABLE `jos_virtuemart_orders` ADD COLUMN IF NOT EXISTS `external_id` VARCHAR(38) NULL;
ALTER TABLE `jos_virtuemart_categories` ADD COLUMN IF NOT EXISTS `external_id` VARCHAR(38) NULL;
ALTER TABLE `jos_virtuemart_manufacturers` ADD COLUMN IF NOT EXISTS `external_id` VARCHAR(38) NULL;
ALTER TABLE `jos_virtuemart_manufacturers_en_gb` ADD COLUMN IF NOT EXISTS `mf_subtitle` VARCHAR(255) NOT NULL,
  ADD COLUMN IF NOT EXISTS `mf_mac_loc` VARCHAR(255) NOT NULL;
ALTER TABLE `jos_virtuemart_calcs` ADD COLUMN IF NOT EXISTS `external_id` VARCHAR(38) NULL;
ALTER TABLE `jos_virtuemart_shoppergroups` ADD COLUMN IF NOT EXISTS `external_id` VARCHAR(38) NULL;
ALTER TABLE `jos_virtuemart_userfield_values` ADD COLUMN IF NOT EXISTS `external_id` VARCHAR(38) NULL;
ALTER TABLE `jos_virtuemart_shipmentmethods` ADD COLUMN IF NOT EXISTS `external_id` INT NOT NULL;
ALTER TABLE `jos_virtuemart_paymentmethods` ADD COLUMN IF NOT EXISTS `external_id` VARCHAR(38) NULL;
-- The site's procedure that the NetSuite customer step calls last (clsVM_to_NS_TransferCustomers.UpdateChildAddresses):
-- each sub-account's billing address (primary_user_id names its primary account) is brought in line with its
-- primary account's.
CREATE OR REPLACE PROCEDURE `update_child_addresses`()
  UPDATE `jos_virtuemart_userinfos` AS Child
  JOIN `jos_virtuemart_userinfos` AS Parent ON Parent.`virtuemart_user_id` = Child.`primary_user_id` AND Parent.`address_type` = 'BT'
  SET Child.`company` = Parent.`company`, Child.`address_1` = Parent.`address_1`, Child.`address_2` = Parent.`address_2`,
    Child.`city` = Parent.`city`, Child.`zip` = Parent.`zip`, Child.`virtuemart_state_id` = Parent.`virtuemart_state_id`,
    Child.`virtuemart_country_id` = Parent.`virtuemart_country_id`
  WHERE Child.`address_type` = 'BT' AND Child.`primary_user_id` > 0 AND Child.`primary_user_id` <> Child.`virtuemart_user_id`;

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

-- Stand-in schema: an osCommerce shop (no table prefix), only the tables and columns that the project's table classes and
-- queries read and write. The version-control upgrades add their own columns (external_id, version, id, ...).
CREATE TABLE IF NOT EXISTS `orders` (
  `orders_id` DOUBLE NOT NULL,
  `customers_id` DOUBLE NULL,
  `customers_name` TEXT NULL,
  `customers_company` TEXT NULL,
  `customers_street_address` TEXT NULL,
  `customers_suburb` TEXT NULL,
  `customers_city` TEXT NULL,
  `customers_postcode` TEXT NULL,
  `customers_state` TEXT NULL,
  `customers_country` TEXT NULL,
  `customers_telephone` TEXT NULL,
  `customers_email_address` TEXT NULL,
  `customers_address_format_id` INT NULL,
  `delivery_name` TEXT NULL,
  `delivery_company` TEXT NULL,
  `delivery_street_address` TEXT NULL,
  `delivery_suburb` TEXT NULL,
  `delivery_city` TEXT NULL,
  `delivery_postcode` TEXT NULL,
  `delivery_state` TEXT NULL,
  `delivery_country` TEXT NULL,
  `delivery_address_format_id` INT NULL,
  `billing_name` TEXT NULL,
  `billing_company` TEXT NULL,
  `billing_street_address` TEXT NULL,
  `billing_suburb` TEXT NULL,
  `billing_city` TEXT NULL,
  `billing_postcode` TEXT NULL,
  `billing_state` TEXT NULL,
  `billing_country` TEXT NULL,
  `billing_address_format_id` INT NULL,
  `payment_method` TEXT NULL,
  `shipping_method` TEXT NULL,
  `cc_type` TEXT NULL,
  `cc_owner` TEXT NULL,
  `cc_number` TEXT NULL,
  `cc_expires` TEXT NULL,
  `last_modified` DATETIME NULL,
  `date_purchased` DATETIME NULL,
  `orders_status` INT NULL,
  `orders_date_finished` DATETIME NULL,
  `currency` TEXT NULL,
  `currency_value` DECIMAL(15,4) NULL,
  `order_total` DOUBLE NULL,
  `order_tax` DOUBLE NULL,
  `paypal_ipn_id` INT NULL,
  `ip_address` TEXT NULL,
  `order_weight` DOUBLE NULL,
  PRIMARY KEY (`orders_id`)
);
CREATE TABLE IF NOT EXISTS `products_to_categories` (
  `products_id` INT NOT NULL,
  `categories_id` INT NOT NULL,
  PRIMARY KEY (`products_id`, `categories_id`)
);
CREATE TABLE IF NOT EXISTS `tax_class` (
  `tax_class_id` INT NOT NULL AUTO_INCREMENT,
  `tax_class_title` TEXT NULL,
  `tax_class_description` TEXT NULL,
  `date_added` DATETIME NULL,
  `last_modified` DATETIME NULL,
  PRIMARY KEY (`tax_class_id`)
);
CREATE TABLE IF NOT EXISTS `tax_rates` (
  `tax_rates_id` INT NOT NULL AUTO_INCREMENT,
  `tax_zone_id` INT NULL,
  `tax_class_id` INT NULL,
  `tax_rate` DOUBLE NULL,
  `tax_description` TEXT NULL,
  `last_modified` DATETIME NULL,
  `date_added` DATETIME NULL,
  PRIMARY KEY (`tax_rates_id`)
);
CREATE TABLE IF NOT EXISTS `categories` (
  `categories_id` INT NOT NULL AUTO_INCREMENT,
  `categories_image` TEXT NULL,
  `parent_id` INT NULL,
  `sort_order` INT NULL,
  `date_added` DATETIME NULL,
  `last_modified` DATETIME NULL,
  `categories_status` TEXT NULL,
  PRIMARY KEY (`categories_id`)
);
CREATE TABLE IF NOT EXISTS `categories_description` (
  `categories_id` INT NOT NULL,
  `language_id` INT NOT NULL,
  `categories_name` TEXT NULL,
  `categories_description` TEXT NULL,
  PRIMARY KEY (`categories_id`, `language_id`)
);
CREATE TABLE IF NOT EXISTS `countries` (
  `countries_id` INT NOT NULL AUTO_INCREMENT,
  `countries_name` TEXT NULL,
  `countries_iso_code_2` TEXT NULL,
  `countries_iso_code_3` TEXT NULL,
  `address_format_id` INT NULL,
  `status` INT NULL,
  PRIMARY KEY (`countries_id`)
);
CREATE TABLE IF NOT EXISTS `orders_status` (
  `orders_status_id` INT NOT NULL,
  `language_id` INT NOT NULL,
  `order_status_name` TEXT NULL,
  `orders_status_name` VARCHAR(32) NULL,
  PRIMARY KEY (`orders_status_id`, `language_id`)
);
CREATE TABLE IF NOT EXISTS `orders_status_history` (
  `orders_status_history_id` INT NOT NULL AUTO_INCREMENT,
  `orders_id` INT NULL,
  `orders_status_id` INT NULL,
  `date_added` DATETIME NULL,
  `customer_notified` INT NULL,
  `comments` TEXT NULL,
  `updated_by` TEXT NULL,
  PRIMARY KEY (`orders_status_history_id`)
);
CREATE TABLE IF NOT EXISTS `orders_products` (
  `order_products_id` INT NOT NULL AUTO_INCREMENT,
  `orders_products_id` INT NULL,
  `orders_id` INT NULL,
  `products_id` INT NULL,
  `products_model` TEXT NULL,
  `products_name` TEXT NULL,
  `products_price` DOUBLE NULL,
  `final_price` DOUBLE NULL,
  `products_tax` DOUBLE NULL,
  `products_quantity` DOUBLE NULL,
  `onetime_charges` DOUBLE NULL,
  `products_priced_by_attribute` TEXT NULL,
  `product_is_free` TINYINT(1) NULL,
  `products_discount_type` TEXT NULL,
  `products_discount_type_from` TEXT NULL,
  `products_prid` TEXT NULL,
  `products_weight` DOUBLE NULL,
  `products_virtual` TEXT NULL,
  `product_is_always_free_shipping` TEXT NULL,
  `products_quantity_order_min` DOUBLE NULL,
  `products_quantity_order_units` DOUBLE NULL,
  `products_quantity_order_max` DOUBLE NULL,
  `products_quantity_mixed` INT NULL,
  `products_mixed_discount_quantity` INT NULL,
  PRIMARY KEY (`order_products_id`)
);
CREATE TABLE IF NOT EXISTS `products_description` (
  `products_id` INT NOT NULL,
  `language_id` INT NOT NULL,
  `products_name` TEXT NULL,
  `products_description` TEXT NULL,
  `products_url` TEXT NULL,
  `products_viewed` INT NULL,
  PRIMARY KEY (`products_id`, `language_id`)
);
CREATE TABLE IF NOT EXISTS `customers` (
  `customers_id` INT NOT NULL AUTO_INCREMENT,
  `customers_gender` TEXT NULL,
  `customers_firstname` TEXT NULL,
  `customers_lastname` TEXT NULL,
  `customers_dob` DATETIME NULL,
  `customers_email_address` TEXT NULL,
  `customers_default_address_id` INT NULL,
  `customers_telephone` TEXT NULL,
  `customers_fax` TEXT NULL,
  `customers_password` TEXT NULL,
  `customers_newsletter` TEXT NULL,
  PRIMARY KEY (`customers_id`)
);
CREATE TABLE IF NOT EXISTS `products` (
  `products_id` INT NOT NULL AUTO_INCREMENT,
  `products_type` INT NULL,
  `products_quantity` DOUBLE NULL,
  `products_model` TEXT NULL,
  `products_image` TEXT NULL,
  `products_price` DOUBLE NULL,
  `products_virtual` TEXT NULL,
  `products_date_added` DATETIME NULL,
  `products_last_modified` DATETIME NULL,
  `products_date_available` DATETIME NULL,
  `products_weight` DOUBLE NULL,
  `products_status` INT NULL,
  `products_tax_class_id` INT NULL,
  `manufacturers_id` INT NULL,
  `products_ordered` DOUBLE NULL,
  `products_quantity_order_min` DOUBLE NULL,
  `products_quantity_order_units` DOUBLE NULL,
  `products_priced_by_attribute` TEXT NULL,
  `product_is_free` TEXT NULL,
  `product_is_call` TEXT NULL,
  `products_quantity_mixed` TEXT NULL,
  `product_is_always_free_shipping` TEXT NULL,
  `products_qty_box_status` TEXT NULL,
  `products_quantity_order_max` DOUBLE NULL,
  `products_sort_order` INT NULL,
  `products_discount_type` TEXT NULL,
  `products_discount_type_from` TEXT NULL,
  `products_price_sorter` DOUBLE NULL,
  `master_categories_id` INT NULL,
  `products_mixed_discount_quantity` TEXT NULL,
  `metatags_title_status` TEXT NULL,
  `metatags_products_name_status` TEXT NULL,
  `metatags_model_status` TEXT NULL,
  `metatags_price_status` TEXT NULL,
  `metatags_title_tagline_status` TEXT NULL,
  PRIMARY KEY (`products_id`)
);
CREATE TABLE IF NOT EXISTS `products_attributes` (
  `products_attributes_id` INT NOT NULL AUTO_INCREMENT,
  `products_id` INT NULL,
  `options_id` INT NULL,
  `options_values_id` INT NULL,
  PRIMARY KEY (`products_attributes_id`)
);
CREATE TABLE IF NOT EXISTS `orders_total` (
  `orders_total_id` INT NOT NULL AUTO_INCREMENT,
  `orders_id` INT NULL,
  `class` VARCHAR(32) NULL,
  `value` DECIMAL(15,4) NULL,
  `title` VARCHAR(255) NULL,
  `sort_order` INT NULL,
  PRIMARY KEY (`orders_total_id`)
);
CREATE TABLE IF NOT EXISTS `address_book` (
  `address_book_id` INT NOT NULL AUTO_INCREMENT,
  `customers_id` INT NULL,
  `entry_gender` TEXT NULL,
  `entry_company` TEXT NULL,
  `entry_firstname` TEXT NULL,
  `entry_lastname` TEXT NULL,
  `entry_street_address` TEXT NULL,
  `entry_suburb` TEXT NULL,
  `entry_postcode` TEXT NULL,
  `entry_city` TEXT NULL,
  `entry_state` TEXT NULL,
  `entry_country_id` INT NULL,
  `entry_zone_id` INT NULL,
  PRIMARY KEY (`address_book_id`)
);

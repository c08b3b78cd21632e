-- Stand-in schema: an OpenCart shop (table prefix oc_), only the tables and columns that the project's table classes and
-- queries read and write. The version-control upgrades add their own columns (external_id, version, id, ...).
CREATE TABLE IF NOT EXISTS `oc_address` (
  `address_id` INT NOT NULL AUTO_INCREMENT,
  `customer_id` INT NULL,
  `firstname` TEXT NULL,
  `lastname` TEXT NULL,
  `company` TEXT NULL,
  `company_id` INT NULL,
  `tax_id` INT NULL,
  `address_1` TEXT NULL,
  `address_2` TEXT NULL,
  `city` TEXT NULL,
  `postcode` TEXT NULL,
  `country_id` INT NULL,
  `zone_id` INT NULL,
  PRIMARY KEY (`address_id`)
);
CREATE TABLE IF NOT EXISTS `oc_category` (
  `category_id` INT NOT NULL AUTO_INCREMENT,
  `image` TEXT NULL,
  `parent_id` INT NULL,
  `top` INT NULL,
  `column` INT NULL,
  `sort_order` INT NULL,
  `status` INT NULL,
  `date_added` DATETIME NULL,
  `date_modified` DATETIME NULL,
  PRIMARY KEY (`category_id`)
);
CREATE TABLE IF NOT EXISTS `oc_category_description` (
  `category_id` INT NOT NULL,
  `language_id` INT NOT NULL,
  `name` TEXT NULL,
  `description` TEXT NULL,
  `meta_title` TEXT NULL,
  `meta_description` TEXT NULL,
  `meta_keyword` TEXT NULL,
  PRIMARY KEY (`category_id`, `language_id`)
);
CREATE TABLE IF NOT EXISTS `oc_category_path` (
  `category_id` INT NOT NULL,
  `path_id` INT NOT NULL,
  `level` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`category_id`, `path_id`)
);
CREATE TABLE IF NOT EXISTS `oc_category_to_store` (
  `category_id` INT NOT NULL,
  `store_id` INT NOT NULL,
  PRIMARY KEY (`category_id`, `store_id`)
);
CREATE TABLE IF NOT EXISTS `oc_country` (
  `country_id` INT NOT NULL AUTO_INCREMENT,
  `name` TEXT NULL,
  `iso_code_2` TEXT NULL,
  `iso_code_3` TEXT NULL,
  `address_format` TEXT NULL,
  `postcode_required` INT NULL,
  `status` INT NULL,
  PRIMARY KEY (`country_id`)
);
CREATE TABLE IF NOT EXISTS `oc_customer` (
  `customer_id` INT NOT NULL AUTO_INCREMENT,
  `store_id` INT NULL,
  `firstname` TEXT NULL,
  `lastname` TEXT NULL,
  `email` TEXT NULL,
  `telephone` TEXT NULL,
  `fax` TEXT NULL,
  `password` TEXT NULL,
  `cart` TEXT NULL,
  `wishlist` TEXT NULL,
  `newsletter` INT NULL,
  `address_id` INT NULL,
  `customer_group_id` INT NULL,
  `ip` TEXT NULL,
  `status` INT NULL,
  `approved` INT NULL,
  `token` TEXT NULL,
  `date_added` DATETIME NULL,
  PRIMARY KEY (`customer_id`)
);
CREATE TABLE IF NOT EXISTS `oc_product_option` (
  `product_option_id` INT NOT NULL AUTO_INCREMENT,
  `product_id` INT NULL,
  `option_id` INT NULL,
  `option_value` TEXT NULL,
  `required` INT NULL,
  PRIMARY KEY (`product_option_id`)
);
CREATE TABLE IF NOT EXISTS `oc_product_option_value` (
  `product_option_value_id` INT NOT NULL AUTO_INCREMENT,
  `product_option_id` INT NULL,
  `product_id` INT NULL,
  `option_id` INT NULL,
  `option_value_id` INT NULL,
  `quantity` INT NULL,
  `subtract` INT NULL,
  `price` DECIMAL(15,4) NULL,
  `price_prefix` TEXT NULL,
  `points` INT NULL,
  `points_prefix` TEXT NULL,
  `weight` DECIMAL(15,4) NULL,
  `weight_prefix` TEXT NULL,
  PRIMARY KEY (`product_option_value_id`)
);
CREATE TABLE IF NOT EXISTS `oc_product_special` (
  `product_special_id` INT NOT NULL AUTO_INCREMENT,
  `product_id` INT NULL,
  `customer_group_id` INT NULL,
  `priority` INT NULL,
  `price` DECIMAL(15,4) NULL,
  `date_start` DATETIME NULL,
  `date_end` DATETIME NULL,
  PRIMARY KEY (`product_special_id`)
);
CREATE TABLE IF NOT EXISTS `oc_product_to_store` (
  `product_id` INT NOT NULL,
  `store_id` INT NOT NULL,
  PRIMARY KEY (`product_id`, `store_id`)
);
CREATE TABLE IF NOT EXISTS `oc_product_to_category` (
  `product_id` INT NOT NULL,
  `category_id` INT NOT NULL,
  PRIMARY KEY (`product_id`, `category_id`)
);
CREATE TABLE IF NOT EXISTS `oc_tax_class` (
  `tax_class_id` INT NOT NULL AUTO_INCREMENT,
  `title` TEXT NULL,
  `description` TEXT NULL,
  `date_added` DATETIME NULL,
  `date_modified` DATETIME NULL,
  PRIMARY KEY (`tax_class_id`)
);
CREATE TABLE IF NOT EXISTS `oc_tax_rate` (
  `tax_rate_id` INT NOT NULL AUTO_INCREMENT,
  `geo_zone_id` INT NULL,
  `name` TEXT NULL,
  `rate` DECIMAL(15,4) NULL,
  `type` TEXT NULL,
  `date_added` DATETIME NULL,
  `date_modified` DATETIME NULL,
  PRIMARY KEY (`tax_rate_id`)
);
CREATE TABLE IF NOT EXISTS `oc_order` (
  `order_id` INT NOT NULL AUTO_INCREMENT,
  `invoice_no` INT NULL,
  `invoice_prefix` TEXT NULL,
  `store_id` INT NULL,
  `store_name` TEXT NULL,
  `store_url` TEXT NULL,
  `customer_id` INT NULL,
  `customer_group_id` INT NULL,
  `firstname` TEXT NULL,
  `lastname` TEXT NULL,
  `email` TEXT NULL,
  `telephone` TEXT NULL,
  `fax` TEXT NULL,
  `payment_firstname` TEXT NULL,
  `payment_lastname` TEXT NULL,
  `payment_company` TEXT NULL,
  `payment_company_id` INT NULL,
  `payment_tax_id` INT NULL,
  `payment_address_1` TEXT NULL,
  `payment_address_2` TEXT NULL,
  `payment_city` TEXT NULL,
  `payment_postcode` TEXT NULL,
  `payment_country` TEXT NULL,
  `payment_country_id` INT NULL,
  `payment_zone` TEXT NULL,
  `payment_zone_id` INT NULL,
  `payment_address_format` TEXT NULL,
  `payment_method` TEXT NULL,
  `payment_code` TEXT NULL,
  `shipping_firstname` TEXT NULL,
  `shipping_lastname` TEXT NULL,
  `shipping_company` TEXT NULL,
  `shipping_address_1` TEXT NULL,
  `shipping_address_2` TEXT NULL,
  `shipping_city` TEXT NULL,
  `shipping_postcode` TEXT NULL,
  `shipping_country` TEXT NULL,
  `shipping_country_id` INT NULL,
  `shipping_zone` TEXT NULL,
  `shipping_zone_id` INT NULL,
  `shipping_address_format` TEXT NULL,
  `shipping_method` TEXT NULL,
  `shipping_code` TEXT NULL,
  `comment` TEXT NULL,
  `total` DECIMAL(15,4) NULL,
  `order_status_id` INT NULL,
  `affiliate_id` INT NULL,
  `commission` DECIMAL(15,4) NULL,
  `language_id` INT NULL,
  `currency_id` INT NULL,
  `currency_code` TEXT NULL,
  `currency_value` DECIMAL(15,4) NULL,
  `ip` TEXT NULL,
  `forwarded_ip` TEXT NULL,
  `user_agent` TEXT NULL,
  `accept_language` TEXT NULL,
  `date_added` DATETIME NULL,
  `date_modified` DATETIME NULL,
  PRIMARY KEY (`order_id`)
);
CREATE TABLE IF NOT EXISTS `oc_product` (
  `product_id` INT NOT NULL AUTO_INCREMENT,
  `sku` VARCHAR(64) NULL,
  `quantity` INT NULL,
  `date_added` DATETIME NULL,
  `date_modified` DATETIME NULL,
  `model` VARCHAR(64) NULL,
  `status` INT NULL,
  `price` DECIMAL(15,4) NULL,
  `weight` DECIMAL(15,8) NULL,
  `tax_class_id` INT NULL,
  PRIMARY KEY (`product_id`)
);

CREATE TABLE IF NOT EXISTS `oc_product_description` (
  `product_id` INT NOT NULL,
  `language_id` INT NOT NULL,
  `name` VARCHAR(255) NULL,
  `description` TEXT NULL,
  `meta_title` VARCHAR(255) NULL,
  PRIMARY KEY (`product_id`, `language_id`)
);

CREATE TABLE IF NOT EXISTS `oc_order_history` (
  `order_history_id` INT NOT NULL AUTO_INCREMENT,
  `order_id` INT NULL,
  `order_status_id` INT NULL,
  `notify` INT NULL,
  `comment` TEXT NULL,
  `date_added` DATETIME NULL,
  PRIMARY KEY (`order_history_id`)
);
CREATE TABLE IF NOT EXISTS `oc_product_attribute` (
  `product_id` INT NOT NULL,
  `attribute_id` INT NOT NULL,
  `language_id` INT NOT NULL,
  `text` TEXT NULL,
  PRIMARY KEY (`product_id`, `attribute_id`, `language_id`)
);
CREATE TABLE IF NOT EXISTS `oc_order_product` (
  `order_product_id` INT NOT NULL AUTO_INCREMENT,
  `order_id` INT NULL,
  `product_id` INT NULL,
  `name` VARCHAR(255) NULL,
  `model` VARCHAR(64) NULL,
  `quantity` INT NULL,
  `price` DECIMAL(15,4) NULL,
  `total` DECIMAL(15,4) NULL,
  `tax` DECIMAL(15,4) NULL,
  PRIMARY KEY (`order_product_id`)
);
CREATE TABLE IF NOT EXISTS `oc_order_total` (
  `order_total_id` INT NOT NULL AUTO_INCREMENT,
  `order_id` INT NULL,
  `code` VARCHAR(32) NULL,
  `title` VARCHAR(255) NULL,
  `value` DECIMAL(15,4) NULL,
  `sort_order` INT NULL,
  PRIMARY KEY (`order_total_id`)
);
CREATE TABLE IF NOT EXISTS `oc_order_status` (
  `order_status_id` INT NOT NULL,
  `language_id` INT NOT NULL,
  `name` VARCHAR(32) NULL,
  PRIMARY KEY (`order_status_id`, `language_id`)
);

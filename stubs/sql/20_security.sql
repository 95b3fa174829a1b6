-- database: @SecurityDatabase
-- Stands in for the security database (named by SecurityDatabase in FenbeNix.settings) behind the maker's
-- clsFenbeNixDmSecurity: the report menus of the ribbon, the permissions granted to user groups or users
-- (menu level: report_group with no report_code; report level: report_code), and per-database menu names.
-- Idempotent.

CREATE TABLE IF NOT EXISTS dm_reports (
    report_code  text PRIMARY KEY,
    report_group text NOT NULL,     -- SysAdmin, Import, Operations, Analysis, Items, Stock, Replenishment, Listings,
                                    -- Bespoke, DKUtilities, Permissions, Finance, FinListings, FinUtils
    icon_name    text NOT NULL,     -- an image of the add-in's resources
    menu_text    text NOT NULL,
    menu_tip     text NOT NULL,
    dream_reqd   boolean NOT NULL DEFAULT false,
    licence_reqd boolean NOT NULL DEFAULT false,
    standalone   smallint NOT NULL DEFAULT 0,
    sort_order   integer NOT NULL DEFAULT 0,
    active       boolean NOT NULL DEFAULT true
);

-- grantee: a user group code (users.user_group) or a logon (PostgreSQL role), matched without regard to case.
CREATE TABLE IF NOT EXISTS dm_permissions (
    permission_id serial PRIMARY KEY,
    grantee       text NOT NULL,
    report_group  text,
    report_code   text REFERENCES dm_reports (report_code),
    CHECK ((report_group IS NULL) <> (report_code IS NULL)),
    UNIQUE (grantee, report_group, report_code)
);

CREATE TABLE IF NOT EXISTS dm_menu_renames (
    database_name text NOT NULL,
    report_code   text NOT NULL REFERENCES dm_reports (report_code),
    menu_text     text NOT NULL,
    menu_tip      text NOT NULL,
    PRIMARY KEY (database_name, report_code)
);

INSERT INTO dm_reports (report_code, report_group, icon_name, menu_text, menu_tip, dream_reqd, licence_reqd, standalone, sort_order) VALUES
    -- System administration utilities
    ('SYS_ADM',     'SysAdmin', 'toolbox32',       'Administration',                 'Company, user and e-mail administration.', false, false, 0, 10),
    ('SYS_ADM_AVP', 'SysAdmin', 'coin_gold32',     'Adjust Average Cost Price',      'Show or adjust the average cost price of items.', false, false, 0, 20),
    ('SYS_ADM_CLN', 'SysAdmin', 'recycle32',       'Database Maintenance: Clean',    'Close or cancel old documents.', false, false, 0, 30),
    ('SYS_ADM_IDC', 'SysAdmin', 'index_view32',    'Indexing and Code Changes',      'Apply index and code changes to the database.', false, false, 0, 40),
    ('SYS_ADM_OBS', 'SysAdmin', 'logic_not32',     'Discontinue Items',              'Mark items as discontinued.', false, false, 0, 50),
    ('SYS_CUU',     'SysAdmin', 'users332',        'Current Logged in Users',        'List (and clear) the logged-on users.', false, false, 0, 60),
    ('SYS_JAN_CAL', 'SysAdmin', 'calendar_132',    'Janbo Calendar',                 'Maintain the Janbo calendar.', false, false, 1, 70),
    ('SYS_JAN_XML', 'SysAdmin', 'text_tree32',     'Janbo Text List',                'Maintain the Janbo text list.', false, true, 0, 80),
    ('SYS_QRY',     'SysAdmin', 'server_into32',   'Query Server',                   'Run a query on the server.', false, false, 0, 90),
    ('SYS_SEC',     'SysAdmin', 'fortress32',      'System Security',                'Menu and report permissions.', false, false, 0, 100),
    -- Data imports and updates
    ('STD_IMP_ACC', 'Import', 'businessman_add32', 'Accounts: Create',               'Import new accounts.', false, false, 0, 10),
    ('STD_IMP_ACN', 'Import', 'address_book232',   'All Accounts: Create',           'Import new accounts of every type.', false, false, 0, 20),
    ('STD_IMP_ACI', 'Import', 'users4_add32',      'Account Items: Create',          'Import account items.', false, false, 1, 30),
    ('STD_IMP_IGP', 'Import', 'components32',      'Item Groups: Create',            'Import item groups.', false, false, 0, 40),
    ('STD_IMP_ITM', 'Import', 'package32',         'Items: Create',                  'Import new items.', false, false, 0, 50),
    ('STD_IMP_LOX', 'Import', 'signpost32',        'Location Exclusions: Create',    'Import location exclusions.', false, false, 0, 60),
    ('STD_IMP_PLM', 'Import', 'scales32',          'Planning Margins: Create',       'Import planning margins.', false, false, 0, 70),
    ('STD_IMP_REF', 'Import', 'link32',            'References: Create',             'Import references.', false, false, 0, 80),
    ('STD_UPD_ACC', 'Import', 'businessman_edit32','Accounts: Update',               'Update accounts.', false, false, 0, 90),
    ('STD_UPD_ACI', 'Import', 'paperclip_edit32',  'Account Items: Update',          'Update or delete account items.', false, false, 0, 100),
    ('STD_UPD_ITM', 'Import', 'branch_edit32',     'Items: Update',                  'Update items.', false, false, 0, 110),
    ('UG_SBI',      'Import', 'data_into32',       'Stock Balance: Import Items',    'Import stock balances.', false, true, 0, 120),
    -- Operations
    ('STD_GRA',     'Operations', 'chart_line32',      'Pricing Strategy and Guidelines', 'Pricing strategy and guidelines.', false, false, 0, 10),
    ('STD_MEH',     'Operations', 'calendar_warning32','Expire Requisitions',             'Expire old requisitions.', false, false, 0, 20),
    ('STD_OSO_PU',  'Operations', 'purchase_order32',  'Supplier Portal: PO Level',       'Supplier portal at purchase-order level.', false, false, 0, 30),
    ('STD_OSO_SA',  'Operations', 'shelf32',           'Supplier Portal: Stock Admin',    'Supplier portal for stock administration.', false, false, 0, 40),
    ('STD_PDS',     'Operations', 'money_envelope32',  'Discount Strategies and Tiers',   'Discount strategies and tiers.', false, false, 0, 50),
    ('STD_QTR',     'Operations', 'nav_refresh_blue32','Data Refresh Queries',            'Refresh the query data.', false, false, 0, 60),
    ('STD_RDL',     'Operations', 'document_check32',  'Create or Modify Requisitions',   'Create or change requisitions.', false, false, 0, 70),
    ('STD_EXP_SA',  'Operations', 'chest_out32',       'Export Stock Admin CSV',          'Export the stock administration file.', false, false, 0, 80),
    ('STD_EXP_PU',  'Operations', 'invoice32',         'Export Purchase Order CSV',       'Export the purchase order file.', false, false, 0, 90),
    -- Analysis
    ('STD_DOC_PIV', 'Analysis', 'chart_bar32',     'Data Model: Pivot View',         'Pivot view of the data model.', false, false, 0, 10),
    ('STD_DOC_GEN', 'Analysis', 'document32',      'Data Model: UDDT Definitions',   'User-defined data type definitions.', false, false, 0, 20),
    ('STD_DOC_ITM', 'Analysis', 'documents32',     'Data Model: Item Definitions',   'Item definitions of the data model.', false, false, 0, 30),
    ('STD_SDB',     'Analysis', 'eye32',           'Profile Items',                  'Profile the items.', false, false, 0, 40),
    ('STD_KPI',     'Analysis', 'chart_column32',  'KPI Graphs',                     'Key performance indicator graphs.', false, true, 0, 50),
    ('STD_INV',     'Analysis', 'calculator32',    'Calculate Recommended Inventory','Recommended inventory levels.', false, true, 0, 60),
    -- Items
    ('STD_IUR',     'Items', 'product_blue32',     'Item Usage Report',              'Item usage report.', false, false, 0, 10),
    ('STD_IUR_IRL', 'Items', 'shopping_bag32',     'IUR: Requisitions',              'Item usage from requisitions.', false, false, 0, 20),
    ('STD_IUR_ISR', 'Items', 'platform_truck32',   'IUR: Stock Replenishment',       'Item usage from stock replenishment.', false, false, 0, 30),
    ('STD_IUR_TUR', 'Items', 'tag32',              'IUR: Total Usage',               'Total item usage report.', false, true, 0, 40),
    -- Stock
    ('STD_STK_LST', 'Stock', 'shelf_empty32',      'Item Details',                   'Stock item details.', false, false, 0, 10),
    ('STD_STK_SUM', 'Stock', 'box32',              'Summary Report: Group By',       'Stock summary by group.', false, false, 0, 20),
    ('STD_STK_ACT', 'Stock', 'forklift32',         'Stock Activity Report',          'Stock movements.', false, false, 0, 30),
    ('STD_STK_ASR', 'Stock', 'correction_fluid32', 'Adjustments and Stock Removals', 'Adjustments and removals.', false, false, 0, 40),
    ('STD_STK_DSV', 'Stock', 'cashier32',          'Savings Cycle Count Report',     'Savings found by cycle counts.', false, true, 0, 50),
    ('STD_STK_SMS', 'Stock', 'platform_truck_empty32', 'Submit Missing Stock',       'Submit missing stock.', false, false, 0, 60),
    ('STD_STK_TRF', 'Stock', 'truck_green32',      'Transfers and Receipts',         'Transfers and receipts.', false, false, 0, 70),
    -- Replenishment
    ('STD_SRU_DFL', 'Replenishment', 'wooden_pallet32', 'Default Levels',            'Set default replenishment levels.', false, false, 0, 10),
    ('STD_SRU_MNE', 'Replenishment', 'index_down32',    'Minimum Levels',            'Set minimum levels.', false, false, 0, 20),
    ('STD_SRU_RPT', 'Replenishment', 'chart_gantt32',   'Replenishment Report',      'Replenishment report.', false, false, 0, 30),
    ('STD_SRU_UTL', 'Replenishment', 'nut_and_bolt32',  'Replenishment Utilities',   'Upload replenishment levels.', false, false, 0, 40),
    -- Listings
    ('STD_MFT_AIL', 'Listings', 'index232',        'Account Item Listing',           'Items by account.', false, false, 0, 10),
    ('STD_MFT_ITM', 'Listings', 'index216',        'Item Listing',                   'All items.', false, false, 0, 20),
    ('STD_MFT_ITT', 'Listings', 'index16',         'Item Type Listing',              'Items by type.', false, false, 0, 30),
    ('STD_MFT_LOC', 'Listings', 'gps32',           'Location Listing',               'All locations.', false, false, 0, 40),
    ('STD_MFT_UUI', 'Listings', 'eye_scan32',      'Unused Items Listing',           'Items not used lately.', false, false, 0, 50),
    -- Bespoke (company-specific)
    ('PCG_RPT_DPL', 'Bespoke', 'document_dirty32', 'Delivery Performance',           'Delivery performance.', false, false, 0, 10),
    ('PCG_RPT_FPA', 'Bespoke', 'truck_red32',      'Forward Stock: PO Level',        'Forward stock position at PO level.', false, false, 0, 20),
    ('PCG_RPT_FSA', 'Bespoke', 'chest_into32',     'Forward Stock: Stock Admin',     'Forward stock position for stock administration.', false, false, 0, 30),
    ('PCG_RPT_IAR', 'Bespoke', 'checkbox32',       'Item Availability',              'Item availability.', false, false, 0, 40),
    ('PCG_RPT_FOR', 'Bespoke', 'flag_eu32',        'Forecast Report',                'Forecast report.', false, false, 0, 50),
    ('PCG_RPT_SLT', 'Bespoke', 'stopwatch32',      'Supplier Lead Times',            'Supplier lead times.', false, true, 0, 60),
    ('EPL_RPT_MOV', 'Bespoke', 'bicycle32',        'Movements Report',               'Plant and stock movements.', false, false, 0, 70),
    ('EPL_RPT_MSR', 'Bespoke', 'oldtimer32',       'Monthly Summary Report',         'Monthly summary.', false, false, 0, 80),
    ('PST_RPT_ORD', 'Bespoke', 'purchase_order32', 'Orders Report',                  'Orders report.', false, false, 0, 90),
    ('PST_RPT_BNK', 'Bespoke', 'piggy_bank32',     'Bank Report',                    'Bank report.', false, false, 0, 100),
    ('PST_RPT_SAL', 'Bespoke', 'handshake32',      'Sales Report',                   'Sales report.', false, false, 0, 110),
    ('PST_RPT_PRF', 'Bespoke', 'chart_line32',     'Profit Report',                  'Profit report.', false, false, 0, 120),
    ('PST_RPT_DRS', 'Bespoke', 'palm_tree32',      'Daily Run Sheet',                'Daily run sheet.', false, false, 0, 130),
    ('PST_RPT_MFL', 'Bespoke', 'fuel_dispenser32', 'Monthly Fuel Report',            'Monthly fuel report.', false, false, 0, 140),
    ('PST_RPT_UFE', 'Bespoke', 'web32',            'Trader Feed Export',             'Export the feed for my trader.', false, false, 0, 150),
    ('PST_RPT_STV', 'Bespoke', 'brush32',          'Stock Valuation',                'Stock valuation.', false, false, 0, 160),
    ('STD_DOC_STK', 'Bespoke', 'documents16',      'Stock Documentation',            'Stock documentation.', false, false, 0, 170),
    ('MAM_GIT',     'Bespoke', 'bolt32',           'Goods in Transit',               'Goods in transit.', false, false, 0, 180),
    -- Dynamic Kitting utilities
    ('PCG_DKU_BOM', 'DKUtilities', 'nut_and_bolt16', 'Bills of Materials',           'Maintain bills of materials.', false, false, 0, 10),
    ('PCG_DKU_MK2', 'DKUtilities', 'tweezers32',     'Make Kits',                    'Make kits from their parts.', false, false, 0, 20),
    ('PCG_DKU_UPD', 'DKUtilities', 'brush232',       'Update Kits',                  'Update kit definitions.', false, false, 0, 30),
    -- Permissions (not a menu: collected into gstrDMPermissions)
    ('PRM_VIEW_COSTS',  'Permissions', 'document_lock32', 'View Costs',              'May see cost prices.', false, false, 0, 10),
    ('PRM_EDIT_PRICES', 'Permissions', 'document_lock32', 'Edit Prices',             'May change prices.', false, false, 0, 20),
    -- Finance
    ('FIN_AST',     'Finance', 'firewall32',       'Asset Register',                 'Asset register.', false, false, 0, 10),
    ('FIN_DAC',     'Finance', 'data_replace32',   'Account Codes',                  'Account code report.', true, false, 0, 20),
    ('FIN_DAD',     'Finance', 'date_time_preferences32', 'Account Details',         'Account details report.', true, false, 0, 30),
    ('FIN_ECS',     'Finance', 'flag_eu32',        'EC Sales List',                  'EC sales list.', true, false, 0, 40),
    ('FIN_PAR',     'Finance', 'paperclip_add32',  'Payments and Receipts',          'Payments and receipts.', true, false, 0, 50),
    ('FIN_TBR',     'Finance', 'scales32',         'Trial Balance',                  'Trial balance.', true, false, 0, 60),
    ('FIN_VAT',     'Finance', 'calculator32',     'VAT Report',                     'VAT report.', true, false, 0, 70),
    ('FIN_PPD',     'Finance', 'form_green32',     'Prepayments',                    'Prepayments report.', false, false, 0, 80),
    ('FIN_COS',     'Finance', 'coin_gold32',      'Cost of Sales',                  'Cost of sales.', false, true, 0, 90),
    ('PCG_FIN_ALR', 'Finance', 'battery_red_1032', 'Aged Ledger Report',             'Aged ledger report.', false, false, 0, 100),
    -- Finance listings
    ('STD_MFF_ADD', 'FinListings', 'address_book232', 'Addresses',                   'Address listing.', false, false, 0, 10),
    ('STD_MFF_COA', 'FinListings', 'books_blue32',    'Chart of Accounts',           'Chart of accounts.', true, false, 0, 20),
    ('STD_MFF_IDX', 'FinListings', 'index_view32',    'Index Listing',               'Index listing.', false, false, 0, 30),
    ('STD_MFF_USR', 'FinListings', 'users32',         'User Listing',                'User listing.', false, false, 0, 40),
    -- Finance utilities
    ('FIN_ALL',     'FinUtils', 'funnel32',        'Allocations',                    'Allocate payments.', true, false, 0, 10),
    ('FIN_JNL_STD', 'FinUtils', 'clipboard32',     'Standard Journal',               'Open a standard journal sheet.', true, false, 0, 20)
ON CONFLICT (report_code) DO UPDATE SET report_group = EXCLUDED.report_group, icon_name = EXCLUDED.icon_name, menu_text = EXCLUDED.menu_text,
    menu_tip = EXCLUDED.menu_tip, dream_reqd = EXCLUDED.dream_reqd, licence_reqd = EXCLUDED.licence_reqd, standalone = EXCLUDED.standalone,
    sort_order = EXCLUDED.sort_order;

-- Administrators: every menu (menu level) and the permissions.
INSERT INTO dm_permissions (grantee, report_group)
SELECT 'SQSDBA', g FROM unnest(ARRAY['SysAdmin','Import','Operations','Analysis','Items','Stock','Replenishment','Listings','Bespoke',
                                     'DKUtilities','Finance','FinListings','FinUtils']) AS g
ON CONFLICT DO NOTHING;
INSERT INTO dm_permissions (grantee, report_code) VALUES ('SQSDBA', 'PRM_VIEW_COSTS'), ('SQSDBA', 'PRM_EDIT_PRICES')
ON CONFLICT DO NOTHING;

-- Staff: two whole menus, and single reports elsewhere; the clerk logon one more.
INSERT INTO dm_permissions (grantee, report_group) VALUES ('STAFF', 'Operations'), ('STAFF', 'Finance')
ON CONFLICT DO NOTHING;
INSERT INTO dm_permissions (grantee, report_code)
SELECT 'STAFF', c FROM unnest(ARRAY['STD_IMP_ITM','STD_IMP_ACI','STD_UPD_ITM','STD_DOC_PIV','STD_SDB','STD_KPI','STD_IUR','STD_IUR_IRL',
                                    'STD_STK_LST','STD_STK_ACT','STD_SRU_RPT','STD_MFT_ITM','EPL_RPT_MOV','PCG_DKU_BOM',
                                    'STD_MFF_COA','FIN_JNL_STD','PRM_VIEW_COSTS']) AS c
ON CONFLICT DO NOTHING;
INSERT INTO dm_permissions (grantee, report_code) VALUES ('clerk', 'STD_STK_TRF')
ON CONFLICT DO NOTHING;

INSERT INTO dm_menu_renames (database_name, report_code, menu_text, menu_tip) VALUES
    ('pexdm2101', 'STD_STK_LST', 'Stock Item Details', 'Stock item details (Northwind).')
ON CONFLICT (database_name, report_code) DO UPDATE SET menu_text = EXCLUDED.menu_text, menu_tip = EXCLUDED.menu_tip;

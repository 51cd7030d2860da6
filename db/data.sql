-- Small master data: a branch, accounts, stores, units, a brand, items with rates, and one open
-- purchase order (type POR) with its lines.
insert into adbranches values (1, 'Head Office'), (2, 'City Branch');

insert into glaccts (brancode, acctcode, acctdesc, address, telno, strno) values
  (1, '2001', 'ABC Traders', '12 Mall Road', '042-111222', 'GST-2001'),
  (1, '2002', 'Crescent Supplies', '7 Canal View', '042-333444', 'GST-2002'),
  (1, '2101', 'Fast Cargo', '3 Depot Lane', '042-555666', null),
  (1, '5001', 'Purchases', null, null, null),
  (1, '1401', 'Input Sales Tax', null, null, null),
  (2, '2001', 'ABC Traders', '12 Mall Road', '042-111222', 'GST-2001'),
  (2, '5001', 'Purchases', null, null, null),
  (2, '1401', 'Input Sales Tax', null, null, null);

insert into icloca (brancode, locacode, locadesc) values
  (1, 1, 'Main Store'), (1, 2, 'Back Store'), (2, 1, 'City Store');

insert into icunits values ('PCS', 'Pieces'), ('SET', 'Sets'), ('BOX', 'Boxes'), ('SQM', 'Square Metres');

insert into icitembrands values ('B01', 'Sunrise');

insert into icitems (itemcode, refitemcode, itemdesc, pkngunit, packsize, wtpunit, brandcode) values
  ('TILE01', 'R-TILE01', 'Floor Tile 60x60', 'SQM', 8, 1.44, 'B01'),
  ('CUP01', 'R-CUP01', 'Tea Cup', 'BOX', 12, 0, 'B01'),
  ('PEN01', 'R-PEN01', 'Ball Pen', 'PCS', 1, 0, 'B01');

insert into icitemrate (brancode, itemcode, prprice, staxpct) values
  (1, 'TILE01', 12.345, 17), (1, 'CUP01', 50, 0), (1, 'PEN01', 10, 0);

insert into glmast (brancode, vochtype, vochno, vochdate, corrcode, prtyname, cartcode, cartamnt, invdiscp, invdisca, iscancel) values
  (1, 'POR', '000001', current_date, '2001', 'ABC Traders', '2101', 25, 0, 0, 0);

insert into ictran (brancode, vochtype, vochno, tranno, vochdate, locacode, itemcode, pkngunit, qty, qtyc, qtyp, rate, amount,
                    discpct, discamnt, staxpct, staxamnt, netamnt, invdiscp, invdisca, stcktran, drcrsign, iscancel) values
  (1, 'POR', '000001', 1, current_date, 1, 'CUP01', 'BOX', 24, 2, 0, 50, 1200, 0, 0, 0, 0, 1200, 0, 0, 0, 0, 0),
  (1, 'POR', '000001', 2, current_date, 1, 'PEN01', 'PCS', 100, 0, 100, 10, 1000, 0, 0, 0, 0, 1000, 0, 0, 0, 0, 0);

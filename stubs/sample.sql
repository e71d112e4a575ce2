-- A few rows for the PostgreSQL stand-in, so that the started program shows a ledger.
insert into branches values (1, 'Main Store'), (2, 'North Store');
insert into icloca values (1, 1, 'Bay A', 0), (1, 2, 'Bay B', 0), (2, 3, 'North Bay', 0);
insert into icstocktypes values (1, 'Good Stock'), (2, 'Damaged');
insert into icitems values ('A100', 'Steel Bolts M8', 0), ('B200', 'Copper Wire 2mm', 0), ('C300', 'PVC Pipe 1in', 0);
insert into glaccts values (1, 'S01', 'Acme Supplies'), (1, 'C01', 'Builders Ltd'), (2, 'S01', 'Acme Supplies');
insert into glmast values
    (1, 'WMSREC', 'R001', current_date - 30, 'PO-501', 'S01', null),
    (1, 'WMSISS', 'I001', current_date - 20, 'SO-777', 'C01', null),
    (1, 'WMSREC', 'R002', current_date - 10, 'PO-502', 'S01', null),
    (1, 'WMSREL', 'L001', current_date - 5, 'REL-1', 'C01', 'I001'),
    (2, 'WMSREC', 'R001', current_date - 15, 'PO-601', 'S01', null);
insert into wmstran values
    (1, 1, 1, 'WMSREC', 'R001', current_date - 30, 'A100', 10, 0, 0, 1, 1, 0),
    (1, 1, 1, 'WMSISS', 'I001', current_date - 20, 'A100', -4, 3, 0, -1, 1, 0),
    (1, 2, 1, 'WMSREC', 'R002', current_date - 10, 'A100', 5, 0, 0, 1, 1, 0),
    (1, 1, 1, 'WMSREL', 'L001', current_date - 5, 'A100', 0, 0, 2, 0, 0, 0),
    (1, 1, 1, 'WMSREC', 'R002', current_date - 10, 'B200', 20, 0, 0, 1, 1, 0),
    (2, 3, 1, 'WMSREC', 'R001', current_date - 15, 'C300', 7, 0, 0, 1, 1, 0);
insert into ictran select brancode, itemcode, stcktran, iscancel from wmstran;

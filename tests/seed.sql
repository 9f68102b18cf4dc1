delete from adsetup; delete from adbranches; delete from glaccts; delete from glmast; delete from gltran;
delete from icloca; delete from icitems; delete from ictran; delete from ictraninw; delete from ictrancns;
insert into adsetup values (2,'1001',curdate() - interval 30 day,curdate() + interval 30 day);
insert into adbranches values (1,'Head Office'),(2,'City Branch');
insert into glaccts values (1,'1001','Stock in Trade','',''),(1,'2001','Acme Supplies','12 Mill Road','555-0101'),
  (1,'3001','Cartage Paid','',''),(2,'2001','Acme City','1 Main St','555-0202');
insert into icloca values (1,1,'Main Store',0,0),(1,2,'Back Store',0,0),(1,3,'Closed Store',1,0),(2,1,'City Store',0,0);
insert into icitems values (1,'Paracetamol 500mg','BOX','Y',5,0,0),(2,'Bandage Roll','PCS','N',10,0,0),(3,'Old Item','PCS','N',0,1,0);

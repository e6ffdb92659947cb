-- rows the programs expect in the metadata warehouse, read by frmmain ToolStripButton1_Click
delete from t_dimperm
go
delete from t_olaprole
go
delete from t_cubecalcmember
go
delete from t_cubemgfactkey
go
delete from t_cubemgreference
go
delete from t_cubemeasure
go
delete from t_cubemeasuregroup
go
delete from t_cubedim
go
delete from t_cube
go
delete from t_dimhierlevel
go
delete from t_dimhier
go
delete from t_dimattrrollup
go
delete from t_dimattrkey
go
delete from t_dimattr
go
delete from t_dim
go
delete from t_dsvtablerelation
go
delete from t_dsvtablecalc
go
delete from t_dsvtable
go
delete from t_datasourceview
go
delete from t_olapdsv
go
delete from t_datasource
go
delete from t_olap
go
delete from t_drill
go
delete from t_taskvar
go
delete from t_task
go
delete from t_themevars
go
delete from t_themeconnstr
go
delete from t_theme
go
delete from t_variables
go
delete from t_fields
go
delete from t_tables
go
delete from t_connstr
go
delete from t_project
go
delete from t_type
go
delete from t_industry
go
delete from t_language
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'1',N'数据库表',N'数据库表',1)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'2',N'数据集市表',N'数据集市表',1)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'3',N'数据模型',N'数据模型',1)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'4',N'维度',N'维度',1)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'1',N'表',N'表',5)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'2',N'字段',N'字段',5)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'1',N'数据转换',N'数据转换',6)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'3',N'Boolean',N'Boolean',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'4',N'Char',N'Char',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'5',N'SByte',N'SByte',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'6',N'Byte',N'Byte',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'7',N'Int16',N'Int16',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'8',N'UInt16',N'UInt16',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'9',N'Int32',N'Int32',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'10',N'UInt32',N'UInt32',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'11',N'Int64',N'Int64',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'12',N'UInt64',N'UInt64',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'13',N'Single',N'Single',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'14',N'Double',N'Double',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'15',N'Decimal',N'Decimal',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'16',N'DateTime',N'DateTime',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'18',N'String',N'String',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'1',N'Object',N'Object',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'2',N'DBNull',N'DBNull',7)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'1',N'OLEDB',N'SQL Server',8)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'2',N'MSOLAP90',N'MSOLAP.3',8)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'3',N'MSOLAP100',N'MSOLAP.4',8)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'4',N'FILE',N'临时连接',8)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'5',N'MySqlClient',N'MySQL',8)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'6',N'ODBC',N'ODBC',8)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'1',N'表',N'表',9)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'2',N'字段',N'字段',9)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'1',N'直接输入',N'直接输入',10)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'2',N'文件',N'文件',10)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'3',N'变量',N'变量',10)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'2',N'直接输入',N'直接输入',11)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'3',N'变量',N'变量',11)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'0',N'直接输入',N'直接输入',12)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'2',N'变量',N'变量',12)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'Regular',N'常规维度',N'常规维度',13)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'Time',N'时间维度',N'时间维度',13)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'Parent',N'父子维度',N'父子维度',13)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'Key',N'键',N'键',14)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'Regular',N'常规',N'常规',14)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'Parent',N'父级',N'父级',14)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'180',N'常规',N'Regular',15)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'180',N'年',N'Years',15)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'180',N'半年',N'HalfYears',15)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'180',N'季度',N'Quarters',15)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'180',N'月',N'Months',15)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'180',N'周',N'Weeks',15)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'180',N'日',N'Days',15)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'Name',N'名称',N'名称',16)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'Key',N'键',N'键',16)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'AttributeKey',N'其他属性',N'其他属性',16)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'MSOLAP.3',N'SQL Server 2005',N'SQL Server 2005',17)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'MSOLAP.4',N'SQL Server 2008',N'SQL Server 2008',17)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'1',N'计算成员',N'计算成员',18)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'2',N'单元计算',N'单元计算',18)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'sum',N'求和',N'求和',19)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'count',N'计数',N'计数',19)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'distinctcount',N'唯一计数',N'唯一计数',19)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'max',N'最大值',N'最大值',19)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'min',N'最小值',N'最小值',19)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'firstnonempty',N'期初值',N'期初值',19)
go
insert into t_type(fitemid,fname,fdesc,fclassid) values(N'lastnonempty',N'期末值',N'期末值',19)
go
insert into t_industry(fid,fname) values(1,N'通用')
go
insert into t_language(fcode,fname,fisdefault) values(2052,N'中文',1)
go
insert into t_language(fcode,fname,fisdefault) values(1033,N'English',0)
go
if not exists(select * from t_system where fkey=N'substock') insert into t_system(fkey,fvalue,fdescription) values(N'substock',N'0',N'库存')
go
if not exists(select * from t_system where fkey=N'tracechange') insert into t_system(fkey,fvalue,fdescription) values(N'tracechange',N'0',N'跟踪变化')
go
if not exists(select * from t_system where fkey=N'tracebatchno') insert into t_system(fkey,fvalue,fdescription) values(N'tracebatchno',N'0',N'跟踪批号')
go
if not exists(select * from t_system where fkey=N'includeredout') insert into t_system(fkey,fvalue,fdescription) values(N'includeredout',N'0',N'包含红字出库')
go
if not exists(select * from t_system where fkey=N'apduedays') insert into t_system(fkey,fvalue,fdescription) values(N'apduedays',N'1',N'应付账龄')
go
if not exists(select * from t_system where fkey=N'acctrule') insert into t_system(fkey,fvalue,fdescription) values(N'acctrule',N'1',N'核算规则')
go
if not exists(select * from t_system where fkey=N'avgbal') insert into t_system(fkey,fvalue,fdescription) values(N'avgbal',N'period',N'平均余额')
go
if not exists(select * from t_inv_age where fid=11) insert into t_inv_age(fid,start,[end],step,fname) values(11,0,30,30,N'0-30天')
go
if not exists(select * from t_inv_age where fid=12) insert into t_inv_age(fid,start,[end],step,fname) values(12,30,60,30,N'30-60天')
go
if not exists(select * from t_inv_age where fid=13) insert into t_inv_age(fid,start,[end],step,fname) values(13,60,90,30,N'60-90天')
go
if not exists(select * from t_inv_age where fid=14) insert into t_inv_age(fid,start,[end],step,fname) values(14,90,180,90,N'90-180天')
go
if not exists(select * from t_inv_age where fid=15) insert into t_inv_age(fid,start,[end],step,fname) values(15,180,0,0,N'180天以上')
go
if not exists(select * from reportformat where idname=N'fontcolor_firstrow') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'fontcolor_firstrow',N'宋体',N'常规',N'18',0,0,0)
go
if not exists(select * from reportformat where idname=N'fontcolor_firstcol') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'fontcolor_firstcol',N'宋体',N'常规',N'18',0,0,0)
go
if not exists(select * from reportformat where idname=N'fontcolor_all') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'fontcolor_all',N'宋体',N'常规',N'18',0,0,0)
go
if not exists(select * from reportformat where idname=N'cfont') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'cfont',N'宋体',N'常规',N'18',0,0,0)
go
if not exists(select * from reportformat where idname=N'ctitle') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'ctitle',N'宋体',N'常规',N'18',0,0,0)
go
if not exists(select * from reportformat where idname=N'pc1') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'pc1',N'宋体',N'常规',N'18',0,0,0)
go
if not exists(select * from reportformat where idname=N'pc2') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'pc2',N'宋体',N'常规',N'18',0,0,0)
go
if not exists(select * from reportformat where idname=N'pc3') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'pc3',N'宋体',N'常规',N'18',0,0,0)
go
if not exists(select * from reportformat where idname=N'pc4') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'pc4',N'宋体',N'常规',N'18',0,0,0)
go
if not exists(select * from reportformat where idname=N'pc5') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'pc5',N'宋体',N'常规',N'18',0,0,0)
go
if not exists(select * from reportformat where idname=N'pc6') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'pc6',N'宋体',N'常规',N'18',0,0,0)
go
if not exists(select * from reportformat where idname=N'interiorcolor_firstrow') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'interiorcolor_firstrow',N'',N'',N'',255,255,255)
go
if not exists(select * from reportformat where idname=N'interiorcolor_firstcol') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'interiorcolor_firstcol',N'',N'',N'',255,255,255)
go
if not exists(select * from reportformat where idname=N'interiorcolor_all') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'interiorcolor_all',N'',N'',N'',255,255,255)
go
if not exists(select * from reportformat where idname=N'defaultcolor') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'defaultcolor',N'',N'',N'',0,0,0)
go
if not exists(select * from reportformat where idname=N'risecolor') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'risecolor',N'',N'',N'',255,0,0)
go
if not exists(select * from reportformat where idname=N'downcolor') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'downcolor',N'',N'',N'',0,128,0)
go
if not exists(select * from reportformat where idname=N'charttypeline') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'charttypeline',N'折线图',N'xlLine',N'4',0,0,0)
go
if not exists(select * from reportformat where idname=N'charttypepie') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'charttypepie',N'饼图',N'xlPie',N'5',0,0,0)
go
if not exists(select * from reportformat where idname=N'charttypecol') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'charttypecol',N'簇状柱形图',N'xlColumnClustered',N'51',0,0,0)
go
if not exists(select * from reportformat where idname=N'charttypebar') insert into reportformat(idname,font,fontname,fontsize,color1,color2,color3) values(N'charttypebar',N'簇状条形图',N'xlBarClustered',N'57',0,0,0)
go
-- top-level folders of the standard library (t_libclass fisleaf=0, fparent=0): one for each 对象大类 (t_type fclassid 1) and 对象属性 (表 1, 字段 2)
if not exists(select * from t_libclass where fisleaf=0 and fparent=0 and fclass=1 and ftype=1) insert into t_libclass(fname,fdesc,fclass,ftype,fparent,fisleaf) values(N'数据库表',N'数据库表',1,1,0,0)
go
if not exists(select * from t_libclass where fisleaf=0 and fparent=0 and fclass=1 and ftype=2) insert into t_libclass(fname,fdesc,fclass,ftype,fparent,fisleaf) values(N'数据库表',N'数据库表',1,2,0,0)
go
if not exists(select * from t_libclass where fisleaf=0 and fparent=0 and fclass=2 and ftype=1) insert into t_libclass(fname,fdesc,fclass,ftype,fparent,fisleaf) values(N'数据集市表',N'数据集市表',2,1,0,0)
go
if not exists(select * from t_libclass where fisleaf=0 and fparent=0 and fclass=2 and ftype=2) insert into t_libclass(fname,fdesc,fclass,ftype,fparent,fisleaf) values(N'数据集市表',N'数据集市表',2,2,0,0)
go
if not exists(select * from t_libclass where fisleaf=0 and fparent=0 and fclass=3 and ftype=1) insert into t_libclass(fname,fdesc,fclass,ftype,fparent,fisleaf) values(N'数据模型',N'数据模型',3,1,0,0)
go
if not exists(select * from t_libclass where fisleaf=0 and fparent=0 and fclass=3 and ftype=2) insert into t_libclass(fname,fdesc,fclass,ftype,fparent,fisleaf) values(N'数据模型',N'数据模型',3,2,0,0)
go
if not exists(select * from t_libclass where fisleaf=0 and fparent=0 and fclass=4 and ftype=1) insert into t_libclass(fname,fdesc,fclass,ftype,fparent,fisleaf) values(N'维度',N'维度',4,1,0,0)
go
if not exists(select * from t_libclass where fisleaf=0 and fparent=0 and fclass=4 and ftype=2) insert into t_libclass(fname,fdesc,fclass,ftype,fparent,fisleaf) values(N'维度',N'维度',4,2,0,0)
go

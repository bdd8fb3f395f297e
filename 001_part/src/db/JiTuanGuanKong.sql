-- The database of 集团协同管控 (catalog JiTuanGuanKong): every table, in the column order the code
-- reads by position, and the rows the program needs to start. T-SQL; the SQL Server stand-in
-- (stubs/SqlServer) runs it when it creates a catalog that does not exist yet. Batches end at GO.
-- Others append their own seed rows at the end, each under a line "-- section: NAME".

-- global settings: Lei, Name, then zhiK at ordinal K+1
CREATE TABLE [dbo].[edit] (
	[Lei] [nvarchar] (255) NULL ,
	[Name] [nvarchar] (255) NULL ,
	[zhi1] [nvarchar] (4000) NULL ,
	[zhi2] [nvarchar] (4000) NULL ,
	[zhi3] [nvarchar] (4000) NULL ,
	[zhi4] [nvarchar] (4000) NULL ,
	[zhi5] [nvarchar] (4000) NULL ,
	[zhi6] [nvarchar] (4000) NULL ,
	[zhi7] [nvarchar] (4000) NULL ,
	[zhi8] [nvarchar] (4000) NULL ,
	[zhi9] [nvarchar] (4000) NULL ,
	[zhi10] [nvarchar] (4000) NULL ,
	[zhi11] [nvarchar] (4000) NULL ,
	[zhi12] [nvarchar] (4000) NULL ,
	[zhi13] [nvarchar] (4000) NULL ,
	[zhi14] [nvarchar] (4000) NULL ,
	[zhi15] [nvarchar] (4000) NULL ,
	[zhi16] [nvarchar] (4000) NULL ,
	[zhi17] [nvarchar] (4000) NULL ,
	[zhi18] [nvarchar] (4000) NULL ,
	[zhi19] [nvarchar] (4000) NULL ,
	[zhi20] [nvarchar] (4000) NULL ,
	[zhi21] [nvarchar] (4000) NULL ,
	[zhi22] [nvarchar] (4000) NULL ,
	[zhi23] [nvarchar] (4000) NULL ,
	[zhi24] [nvarchar] (4000) NULL ,
	[zhi25] [nvarchar] (4000) NULL ,
	[zhi26] [nvarchar] (4000) NULL ,
	[zhi27] [nvarchar] (4000) NULL ,
	[zhi28] [nvarchar] (4000) NULL ,
	[zhi29] [nvarchar] (4000) NULL ,
	[zhi30] [nvarchar] (4000) NULL ,
	[shijian] [datetime] NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

-- per account-set settings: 0 Zhangtao, 2 nian, 3 Lei, 4 Name
CREATE TABLE [dbo].[ztedit] (
	[Zhangtao] [nvarchar] (255) NULL ,
	[zhuti] [nvarchar] (255) NULL ,
	[nian] [nvarchar] (255) NULL ,
	[Lei] [nvarchar] (255) NULL ,
	[Name] [nvarchar] (255) NULL ,
	[zhi1] [nvarchar] (4000) NULL ,
	[zhi2] [nvarchar] (4000) NULL ,
	[zhi3] [nvarchar] (4000) NULL ,
	[zhi4] [nvarchar] (4000) NULL ,
	[zhi5] [nvarchar] (4000) NULL ,
	[zhi6] [nvarchar] (4000) NULL ,
	[zhi7] [nvarchar] (4000) NULL ,
	[zhi8] [nvarchar] (4000) NULL ,
	[zhi9] [nvarchar] (4000) NULL ,
	[zhi10] [nvarchar] (4000) NULL ,
	[zhi11] [nvarchar] (4000) NULL ,
	[zhi12] [nvarchar] (4000) NULL ,
	[zhi13] [nvarchar] (4000) NULL ,
	[zhi14] [nvarchar] (4000) NULL ,
	[zhi15] [nvarchar] (4000) NULL ,
	[zhi16] [nvarchar] (4000) NULL ,
	[zhi17] [nvarchar] (4000) NULL ,
	[zhi18] [nvarchar] (4000) NULL ,
	[zhi19] [nvarchar] (4000) NULL ,
	[zhi20] [nvarchar] (4000) NULL ,
	[zhi21] [nvarchar] (4000) NULL ,
	[zhi22] [nvarchar] (4000) NULL ,
	[zhi23] [nvarchar] (4000) NULL ,
	[zhi24] [nvarchar] (4000) NULL ,
	[zhi25] [nvarchar] (4000) NULL ,
	[zhi26] [nvarchar] (4000) NULL ,
	[zhi27] [nvarchar] (4000) NULL ,
	[zhi28] [nvarchar] (4000) NULL ,
	[zhi29] [nvarchar] (4000) NULL ,
	[zhi30] [nvarchar] (4000) NULL ,
	[zhujima] [nvarchar] (255) NULL ,
	[shijian] [datetime] NULL ,
	[kaishishijian] [datetime] NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[datatab] (
	[tabName] [nvarchar] (255) NULL ,
	[shuxing] [nvarchar] (255) NULL ,
	[zhi] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[mingling] (
	[bid] [nvarchar] (255) NULL ,
	[bianhao] [nvarchar] (255) NULL ,
	[name] [nvarchar] (255) NULL ,
	[zhu] [nvarchar] (255) NULL ,
	[jiemian] [nvarchar] (4000) NULL ,
	[xingzhi] [nvarchar] (255) NULL ,
	[zhixingbianhao] [nvarchar] (255) NULL ,
	[shuming] [nvarchar] (4000) NULL ,
	[beishu] [nvarchar] (255) NULL ,
	[quanxian] [nvarchar] (4000) NULL ,
	[zhangtaoquanxian] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[yonghu] (
	[zhangtao] [nvarchar] (255) NULL ,
	[Bid] [nvarchar] (255) NULL ,
	[Nameid] [nvarchar] (255) NULL ,
	[Name] [nvarchar] (255) NULL ,
	[Danwei] [nvarchar] (255) NULL ,
	[lei] [nvarchar] (255) NULL ,
	[zhuti] [nvarchar] (255) NULL ,
	[Nian] [nvarchar] (255) NULL ,
	[Quanxian] [nvarchar] (4000) NULL ,
	[XiangMuLei] [nvarchar] (4000) NULL ,
	[Zhi1] [nvarchar] (4000) NULL ,
	[Zhi2] [nvarchar] (4000) NULL ,
	[Zhi3] [nvarchar] (4000) NULL ,
	[Zhi4] [nvarchar] (4000) NULL ,
	[Zhi5] [nvarchar] (4000) NULL ,
	[intzhi] [int] NULL ,
	[zhujima] [nvarchar] (255) NULL ,
	[beizhu] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[ToSetYongHu] (
	[zhangtao] [nvarchar] (255) NULL ,
	[YongHubid] [nvarchar] (255) NULL ,
	[zhi1] [nvarchar] (4000) NULL ,
	[zhi2] [nvarchar] (4000) NULL ,
	[zhi3] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[YongHuGuanXI] (
	[Zhangtao] [nvarchar] (255) NULL ,
	[forYonghubid] [nvarchar] (255) NULL ,
	[Tongshibid] [nvarchar] (255) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[BaoBiaoName] (
	[bid] [nvarchar] (255) NULL ,
	[Zhangtao] [nvarchar] (255) NULL ,
	[bianhao] [nvarchar] (255) NULL ,
	[name] [nvarchar] (255) NULL ,
	[xitong] [nvarchar] (255) NULL ,
	[quanxian] [nvarchar] (4000) NULL ,
	[shijian] [datetime] NULL ,
	[tiaoJianxiangmu] [nvarchar] (4000) NULL ,
	[mobanname] [nvarchar] (255) NULL ,
	[editdate] [datetime] NULL ,
	[editEndRen] [nvarchar] (255) NULL ,
	[savefanwei] [nvarchar] (4000) NULL ,
	[biaojigongzuwancheng] [nvarchar] (255) NULL ,
	[filebanben] [nvarchar] (255) NULL ,
	[findget] [nvarchar] (4000) NULL ,
	[bieMingAll] [nvarchar] (4000) NULL ,
	[TuBiaoXingXi] [nvarchar] (4000) NULL ,
	[Chuangjianren] [nvarchar] (255) NULL ,
	[chuangjianshijian] [datetime] NULL ,
	[ChuanJianTime] [datetime] NULL ,
	[beizhu] [nvarchar] (4000) NULL ,
	[filebid] [nvarchar] (255) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[BaoBiaoZiBiao] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[bid] [nvarchar] (255) NULL ,
	[zhangtao] [nvarchar] (255) NULL ,
	[mobanbid] [nvarchar] (255) NULL ,
	[name] [nvarchar] (255) NULL ,
	[savewhere] [nvarchar] (4000) NULL ,
	[savefanwei] [nvarchar] (4000) NULL ,
	[shifougengxin] [nvarchar] (255) NULL ,
	[XiaShuBiaoGengXin] [nvarchar] (255) NULL ,
	[EndGengXingShijian] [datetime] NULL ,
	[endEditTime] [datetime] NULL ,
	[endsave] [nvarchar] (255) NULL ,
	[BeiQuShuJiLu] [nvarchar] (4000) NULL ,
	[XiuGaiRenBid] [nvarchar] (255) NULL ,
	[XiuGairenName] [nvarchar] (255) NULL ,
	[ZhuangTai] [nvarchar] (255) NULL ,
	[filebanben] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[BaoBiaoChaXun] (
	[zhangtao] [nvarchar] (255) NULL ,
	[mobanbid] [nvarchar] (255) NULL ,
	[lei] [nvarchar] (255) NULL ,
	[bid] [nvarchar] (255) NULL ,
	[name] [nvarchar] (255) NULL ,
	[zhi1] [nvarchar] (4000) NULL ,
	[zhi2] [nvarchar] (4000) NULL ,
	[zhi3] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[GGJiLu] (
	[XiangMu] [nvarchar] (255) NULL ,
	[zhangtao] [nvarchar] (255) NULL ,
	[YongHu] [nvarchar] (255) NULL ,
	[bianhao] [nvarchar] (255) NULL ,
	[Name] [nvarchar] (255) NULL ,
	[Guanlian1] [nvarchar] (4000) NULL ,
	[Tag] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[JiBen_GG] (
	[Zhangtao] [nvarchar] (255) NULL ,
	[zztid] [nvarchar] (255) NULL ,
	[biaojiname] [nvarchar] (255) NULL ,
	[bid] [nvarchar] (255) NULL ,
	[name] [nvarchar] (255) NULL ,
	[bianhao] [nvarchar] (255) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[filesave] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[Zhangtao] [nvarchar] (255) NULL ,
	[Nian] [nvarchar] (255) NULL ,
	[yue] [nvarchar] (255) NULL ,
	[Lei] [nvarchar] (255) NULL ,
	[Name] [nvarchar] (255) NULL ,
	[xitong] [nvarchar] (255) NULL ,
	[mySize] [bigint] NULL ,
	[mydate] [datetime] NULL ,
	[Path] [nvarchar] (4000) NULL ,
	[banben] [nvarchar] (255) NULL ,
	[shuoming] [nvarchar] (4000) NULL ,
	[ren] [nvarchar] (255) NULL ,
	[bitzhi] [image] NULL ,
	[Zztid] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[easyFileSave] (
	[bid] [nvarchar] (255) NULL ,
	[zhangtao] [nvarchar] (255) NULL ,
	[zhuti] [nvarchar] (255) NULL ,
	[filename] [nvarchar] (4000) NULL ,
	[daxiao] [nvarchar] (255) NULL ,
	[savetime] [datetime] NULL ,
	[Beizhu] [nvarchar] (4000) NULL ,
	[dat] [image] NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[XiaoXi] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[Bid] [nvarchar] (255) NULL ,
	[zhangtao] [nvarchar] (255) NULL ,
	[biaoti] [nvarchar] (4000) NULL ,
	[neirong] [ntext] NULL ,
	[Fasongren] [nvarchar] (255) NULL ,
	[YuanFasongren] [nvarchar] (255) NULL ,
	[Jieshouren] [nvarchar] (4000) NULL ,
	[jieshourenName] [nvarchar] (4000) NULL ,
	[Paixu] [nvarchar] (255) NULL ,
	[shijian] [datetime] NULL ,
	[Openok] [nvarchar] (255) NULL ,
	[shuxing] [nvarchar] (255) NULL ,
	[Wenjiandaxiao] [nvarchar] (255) NULL ,
	[SaveForfajian] [nvarchar] (255) NULL ,
	[Clols] [nvarchar] (4000) NULL
)
GO

CREATE TABLE [dbo].[zaiXianIP] (
	[ip] [nvarchar] (255) NULL ,
	[Shijian] [datetime] NULL ,
	[endshijian] [datetime] NULL ,
	[YongHubid] [nvarchar] (255) NULL ,
	[YongHuid] [nvarchar] (255) NULL ,
	[YongHuName] [nvarchar] (255) NULL ,
	[zhangtao] [nvarchar] (255) NULL ,
	[Zhangtaoname] [nvarchar] (255) NULL ,
	[Zhutibid] [nvarchar] (255) NULL ,
	[Zhutiname] [nvarchar] (255) NULL ,
	[JiSuanJiname] [nvarchar] (255) NULL ,
	[Banben] [nvarchar] (255) NULL ,
	[XiGuan] [nvarchar] (4000) NULL ,
	[beizhu] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[LiShiIP] (
	[ip] [nvarchar] (255) NULL ,
	[Shijian] [datetime] NULL ,
	[endshijian] [datetime] NULL ,
	[YongHubid] [nvarchar] (255) NULL ,
	[YongHuid] [nvarchar] (255) NULL ,
	[YongHuName] [nvarchar] (255) NULL ,
	[zhangtao] [nvarchar] (255) NULL ,
	[Zhangtaoname] [nvarchar] (255) NULL ,
	[Zhutibid] [nvarchar] (255) NULL ,
	[Zhutiname] [nvarchar] (255) NULL ,
	[JiSuanJiname] [nvarchar] (255) NULL ,
	[Banben] [nvarchar] (255) NULL ,
	[XiGuan] [nvarchar] (4000) NULL ,
	[beizhu] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[updateTab] (
	[filepath] [nvarchar] (4000) NULL ,
	[filename] [nvarchar] (4000) NULL ,
	[chengxuname] [nvarchar] (255) NULL ,
	[banben] [nvarchar] (255) NULL ,
	[shuming] [nvarchar] (4000) NULL ,
	[shijian] [datetime] NULL ,
	[Filesize] [nvarchar] (255) NULL ,
	[Shunxu] [nvarchar] (255) NULL ,
	[shuju] [image] NULL ,
	[Gongneng] [nvarchar] (4000) NULL ,
	[Lujing] [nvarchar] (4000) NULL ,
	[Run] [nvarchar] (255) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[XiangMuFenLei] (
	[Bid] [nvarchar] (255) NULL ,
	[zhangtao] [nvarchar] (255) NULL ,
	[Zztid] [nvarchar] (255) NULL ,
	[XiangMuName] [nvarchar] (255) NULL ,
	[zhi1] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[zhangtaoxiangmu] (
	[bid] [nvarchar] (255) NULL ,
	[zhangtao] [nvarchar] (255) NULL ,
	[xiangmuname] [nvarchar] (255) NULL ,
	[bianmaguize] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[Guize_Key] (
	[guizename] [nvarchar] (255) NULL ,
	[Bianhao] [nvarchar] (255) NULL ,
	[name] [nvarchar] (255) NULL ,
	[guizi] [nvarchar] (4000) NULL ,
	[filename] [nvarchar] (4000) NULL ,
	[fileid] [nvarchar] (255) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[FeiYongKongzhi_JiHuaAndShiyong] (
	[zhangtao] [nvarchar] (255) NULL ,
	[zztid] [nvarchar] (255) NULL ,
	[Leixing] [nvarchar] (255) NULL ,
	[nian] [nvarchar] (255) NULL ,
	[yue] [nvarchar] (255) NULL ,
	[delCheck] [nvarchar] (255) NULL ,
	[shunxu] [nvarchar] (255) NULL ,
	[Bid] [nvarchar] (255) NULL ,
	[Bh] [nvarchar] (255) NULL ,
	[Bianhao] [nvarchar] (255) NULL ,
	[name] [nvarchar] (255) NULL ,
	[danwei] [nvarchar] (255) NULL ,
	[jihuajine] [float] NULL ,
	[zhanghu] [nvarchar] (255) NULL ,
	[riqi] [datetime] NULL ,
	[zhidanren] [nvarchar] (255) NULL ,
	[beizhu] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[JiHuaAndShiyong_DanWei] (
	[zhangtao] [nvarchar] (255) NULL ,
	[zztid] [nvarchar] (255) NULL ,
	[Leixing] [nvarchar] (255) NULL ,
	[nian] [nvarchar] (255) NULL ,
	[yue] [nvarchar] (255) NULL ,
	[delCheck] [nvarchar] (255) NULL ,
	[shunxu] [nvarchar] (255) NULL ,
	[Bid] [nvarchar] (255) NULL ,
	[Bh] [nvarchar] (255) NULL ,
	[Bianhao] [nvarchar] (255) NULL ,
	[name] [nvarchar] (255) NULL ,
	[danwei] [nvarchar] (255) NULL ,
	[jihuajine] [float] NULL ,
	[zhanghu] [nvarchar] (255) NULL ,
	[riqi] [datetime] NULL ,
	[zhidanren] [nvarchar] (255) NULL ,
	[beizhu] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[ztdanwei] (
	[Zhangtao] [nvarchar] (255) NULL ,
	[zhuti] [nvarchar] (255) NULL ,
	[bid] [nvarchar] (255) NULL ,
	[bh] [nvarchar] (255) NULL ,
	[name] [nvarchar] (255) NULL ,
	[zhi1] [nvarchar] (4000) NULL ,
	[zhi2] [nvarchar] (4000) NULL ,
	[zhi3] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[caigoufujia] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[CaiGouJihuaTabelRow] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[CaiGouJihuaTabTou] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[cailiaoleibie] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[cailiaoshenqing] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[cangku] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[FuZhuHeSuanSheZhi] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[jihua] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[keshang] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[liaodan] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[linshiliaodan] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[qichu] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[ruku] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[rukubiaoti] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[ShenPiLiuSet] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[xiangmuleibie] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[yanshoudanbiaoti] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[yanshoudanbiaotou] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[yuchuku] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[zidingyixiangmu] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[chukugongyingshang] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[ipconfig] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[newztedit] (
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY ,
	[zhangtao] [nvarchar] (255) NULL
)
GO

CREATE TABLE [dbo].[BaoBiaoShuJu] (
	 [Id] [bigint] IDENTITY (1, 1) NOT NULL ,
	[baobiaoBid] [varchar] (50) COLLATE Chinese_PRC_CI_AS NULL ,
[row] [bigint] NULL ,
[col] [bigint] NULL ,
[TextRowCOL] [varchar] (100) COLLATE Chinese_PRC_CI_AS NULL ,
[tiaoJian] [varchar] (200) COLLATE Chinese_PRC_CI_AS NULL ,
[Nian] [int] NULL ,
[yue] [int] NULL ,
[ri] [int] NULL ,
[ji] [int] NULL ,
[text] [varchar] (3600) COLLATE Chinese_PRC_CI_AS NULL ,
[tag] [varchar] (3600) COLLATE Chinese_PRC_CI_AS NULL ,
[Tiaojian2] [varchar] (200) COLLATE Chinese_PRC_CI_AS NULL ,
[delbiaoji] [varchar] (2) COLLATE Chinese_PRC_CI_AS NULL ,
[zhuangtai] [varchar] (50) COLLATE Chinese_PRC_CI_AS NULL ,
[tiaoJianxiangmuShu] [int] NULL ,
[GongShi] [varchar] (50) COLLATE Chinese_PRC_CI_AS NULL ,
[bieMing] [varchar] (50) COLLATE Chinese_PRC_CI_AS NULL ,
[zhangtao] [varchar] (50) COLLATE Chinese_PRC_CI_AS NULL )
alter table BaoBiaoShuJu add primary key (id)
CREATE NONCLUSTERED INDEX IX_BaoBiaoShuJu ON BaoBiaoShuJu(baobiaoBid,row,col,tiaoJian,Nian,yue,ri,bieMing)
CREATE NONCLUSTERED INDEX IX_BaoBiaoShuJu_1 ON BaoBiaoShuJu(baobiaoBid,row,col,tiaoJian)
GO

-- section: core
-- One account set (帐套管理: name = bid, zhi1 = name, zhi4 = default flag, zhi5 = company).
INSERT INTO edit (Lei, Name, zhi1, zhi4, zhi5) VALUES ('帐套管理', '001', '默认账套', '1', '默认单位')
-- admin's password as the code stores it: Pass加密("", 2010) is "".
INSERT INTO edit (Lei, Name, zhi1) VALUES ('用户账户', 'admin', '')
-- Equal to line 10 of the default edit.txt START writes (empty), so START does not run the updater.
INSERT INTO edit (Lei, Name, zhi1) VALUES ('自动更新程序', '最新号', '')
-- The version START sets (G_BanBen = "1.1"); dengLu shows zhi2 when they differ.
INSERT INTO edit (Lei, Name, zhi1, zhi2) VALUES ('版本信息', '最新版本', '1.1', '')
INSERT INTO edit (Lei, Name, zhi5) VALUES ('系统设置', '网络报表中数据保存规则', '')
GO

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
	[zhujima] [nvarchar] (255) NULL ,
	[moji] [nvarchar] (255) NULL ,
	[Shijian] [datetime] NULL ,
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
	[Pass] [nvarchar] (255) NULL ,
	[gonghao] [nvarchar] (255) NULL ,
	[zhiwu] [nvarchar] (255) NULL ,
	[FengCun] [nvarchar] (255) NULL ,
	[shifoucaozuo] [nvarchar] (255) NULL ,
	[Zztid] [nvarchar] (255) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

CREATE TABLE [dbo].[ToSetYongHu] (
	[zhangtao] [nvarchar] (255) NULL ,
	[YongHubid] [nvarchar] (255) NULL ,
	[zhi1] [nvarchar] (4000) NULL ,
	[zhi2] [nvarchar] (4000) NULL ,
	[zhi3] [nvarchar] (4000) NULL ,
	[XiangMuLei] [nvarchar] (255) NULL ,
	[Nian] [nvarchar] (255) NULL ,
	[intzhi] [int] NULL ,
	[beizhu] [nvarchar] (4000) NULL ,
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
	[Shuoming] [nvarchar] (4000) NULL ,
	[tingyong] [nvarchar] (255) NULL ,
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
	[filebanben] [nvarchar] (255) NULL ,
	[xitong] [nvarchar] (255) NULL ,
	[ChuanJianTime] [datetime] NULL ,
	[beizhu] [nvarchar] (4000) NULL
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
	[shuoming] [nvarchar] (4000) NULL ,
	[fanwei] [nvarchar] (4000) NULL ,
	[gudingrow] [nvarchar] (4000) NULL ,
	[xiaojifanwei] [nvarchar] (4000) NULL ,
	[Xiaoji] [nvarchar] (4000) NULL ,
	[HeTonglei] [nvarchar] (4000) NULL ,
	[KongHangFanWei] [nvarchar] (4000) NULL ,
	[morenxuanxiang] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY
)
GO

-- the folders of 我的报表 (Class树选): baobiao lists the template bids in the folder
CREATE TABLE [dbo].[BaoBiaoWenJianJia] (
	[bid] [nvarchar] (255) NULL ,
	[zhangtao] [nvarchar] (255) NULL ,
	[yonghu] [nvarchar] (255) NULL ,
	[name] [nvarchar] (255) NULL ,
	[shangjibid] [nvarchar] (255) NULL ,
	[JianShu] [nvarchar] (4000) NULL ,
	[baobiao] [nvarchar] (4000) NULL ,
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
	[bid] [nvarchar] (255) NULL ,
	[Text] [nvarchar] (4000) NULL ,
	[XingHao] [nvarchar] (255) NULL ,
	[Beizhu] [nvarchar] (4000) NULL ,
	[Guanlian2] [nvarchar] (4000) NULL ,
	[meShijian] [nvarchar] (255) NULL ,
	[shu] [nvarchar] (255) NULL ,
	[JingE] [nvarchar] (255) NULL ,
	[zhuti] [nvarchar] (255) NULL ,
	[MoJi] [nvarchar] (255) NULL ,
	[Shijian] [datetime] NULL ,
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
	[shuoming] [nvarchar] (4000) NULL ,
	[zhujima] [nvarchar] (255) NULL ,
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
	[Zhi2] [nvarchar] (4000) NULL ,
	[beizhu] [nvarchar] (4000) NULL ,
	[shijian] [datetime] NULL ,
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
	[Bid] [nvarchar] (255) NULL ,
	[name2] [nvarchar] (255) NULL ,
	[shuxing] [nvarchar] (4000) NULL ,
	[texing] [nvarchar] (255) NULL ,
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
	[shunxu] [int] NULL ,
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
	[fengcui] [nvarchar] (255) NULL ,
	[Beizhu] [nvarchar] (4000) NULL ,
	[zhujima] [nvarchar] (255) NULL ,
	[moji] [nvarchar] (255) NULL ,
	[shijian] [datetime] NULL ,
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
	[zhangtao] [nvarchar] (255) NULL ,
	[bid] [nvarchar] (255) NULL ,
	[bianhao] [nvarchar] (255) NULL ,
	[name] [nvarchar] (255) NULL ,
	[leixing] [nvarchar] (255) NULL ,
	[lianxiren] [nvarchar] (255) NULL ,
	[dianhua] [nvarchar] (255) NULL ,
	[dizhi] [nvarchar] (4000) NULL ,
	[beizhu] [nvarchar] (4000) NULL ,
	[zhujima] [nvarchar] (255) NULL ,
	[moji] [nvarchar] (255) NULL ,
	[shijian] [datetime] NULL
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

-- section: 001
-- admin's password is admin (Pass加密 with key 2010): the login refuses an empty password.
UPDATE edit SET zhi1 = '-3331,-3328,-3319,-3323,-3318,-4736' WHERE Lei = '用户账户' AND Name = 'admin'
-- The command trees (基础设置 by rule 2,2,2,2; 业务管理 by 2,2,2,2,2): bianhao places the node,
-- zhixingbianhao is the code KongZhi.Show功能 opens, quanxian/zhangtaoquanxian the rights it needs.
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj01', '01', '系统设置', '基础设置', '主界面', NULL, NULL, NULL, NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj0101', '0101', '编号规则', '基础设置', '主界面', '0101', '各基本信息的编码规则', NULL, '账套管理员')
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj0102', '0102', '命令设置', '基础设置', '主界面', '0102', '命令树维护', NULL, '公共版隐藏')
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj02', '02', '基本信息', '基础设置', '主界面', NULL, NULL, NULL, NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj0201', '0201', '核算主体', '基础设置', '主界面', '0201', '核算主体维护', NULL, '账套管理员')
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj0202', '0202', '部门设置', '基础设置', '主界面', '0202', '当前主体的部门', '主体内部门设置', NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj0203', '0203', '用户设置', '基础设置', '主界面', '0203', '用户与权限', NULL, '用户设置')
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj0204', '0204', '项目', '基础设置', '主界面', NULL, NULL, NULL, NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj020401', '020401', '项目分类', '基础设置', '主界面', '020401', '项目分类', '主体内项目设置', NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj020402', '020402', '项目维护', '基础设置', '主界面', '020402', '项目明细', '主体内项目明细维护', NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj0205', '0205', '客商', '基础设置', '主界面', '0205', '客户与供应商', NULL, '所有用户可见')
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj0206', '0206', '资金计划设置', '基础设置', '主界面', '0206', '资金计划', '主体管理员', NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj0207', '0207', '开发设置', '基础设置', '主界面', '0207', NULL, NULL, '账套管理员')
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj020701', '020701', '保存模板设置', '基础设置', '主界面', '020701', '保存模板对应关系', NULL, '账套管理员')
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj0208', '0208', '账套项目', '基础设置', '主界面', NULL, NULL, NULL, NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj020801', '020801', '账套级项目设置', '基础设置', '主界面', '020801', '账套级项目', NULL, '账套级项目设置')
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj020802', '020802', '账套子项目设置', '基础设置', '主界面', '020802', '账套子项目', NULL, '账套级项目维护')
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj0220', '0220', '通知', '基础设置', '主界面', '0220', '账套与主体通知', '主体管理员', NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj09', '09', '管理员工具', '基础设置', '主界面', NULL, NULL, NULL, NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mlj0901', '0901', '在线情况与报表系统设置', '基础设置', '主界面', '99', '仅admin', NULL, '账套管理员')
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mly03', '03', '固定资产', '业务管理', '主界面', NULL, NULL, NULL, NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mly0301', '0301', '卡片模板设置', '业务管理', '主界面', '030102', '卡片分类、字段与模板', '主体管理员', NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mly0302', '0302', '卡片测试', '业务管理', '主界面', '030202', NULL, '主体管理员', NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mly04', '04', '费用控制', '业务管理', '主界面', NULL, NULL, NULL, NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mly0401', '0401', '年初计划', '业务管理', '主界面', '0401', '年度费用预算', '主体管理员', NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mly0402', '0402', '成本管理账户', '业务管理', '主界面', '040201', '标记设置', '主体管理员', NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mly0403', '0403', '读写操作', '业务管理', '主界面', '0403', NULL, '主体管理员', NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mly05', '05', '报表', '业务管理', '主界面', NULL, NULL, NULL, NULL)
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mly0501', '0501', '表设置', '业务管理', '主界面', '0501', '报表模板与子表', NULL, '账套报表管理员')
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mly0502', '0502', '选择表', '业务管理', '主界面', '0502', '打开报表', NULL, '打开报表体系')
INSERT INTO mingling (bid, bianhao, name, zhu, jiemian, zhixingbianhao, shuming, quanxian, zhangtaoquanxian) VALUES ('mly0503', '0503', '我的报表', '业务管理', '主界面', '0503', '我的报表', NULL, '所有用户可见')
GO

-- section: datatab
-- The settings rows of TongYongData (013), one set per module name the code opens: tabName, shuxing = the
-- setting (names as in TongYongData.GetSXName), zhi = its value. Callers set the where conditions themselves.
-- Tables the settings name that nothing else creates:
CREATE TABLE [dbo].[XiangMuMingXi] ( [zhangtao] [nvarchar] (255) NULL , [Zztid] [nvarchar] (255) NULL , [XiangMuName] [nvarchar] (255) NULL ,
	[bid] [nvarchar] (255) NULL , [bh] [nvarchar] (255) NULL , [name] [nvarchar] (255) NULL , [zhi1] [nvarchar] (4000) NULL , [Zhi2] [nvarchar] (4000) NULL ,
	[Zhi3] [nvarchar] (4000) NULL , [beizhu] [nvarchar] (4000) NULL , [zhujima] [nvarchar] (255) NULL , [moji] [nvarchar] (10) NULL , [shijian] [datetime] NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY )
CREATE TABLE [dbo].[ZiJinJiHua] ( [zhangtao] [nvarchar] (255) NULL , [Zztid] [nvarchar] (255) NULL , [bid] [nvarchar] (255) NULL , [bianhao] [nvarchar] (255) NULL ,
	[Name] [nvarchar] (255) NULL , [xinghao] [nvarchar] (255) NULL , [jiliang] [nvarchar] (255) NULL , [Name2] [nvarchar] (255) NULL , [Beizhu] [nvarchar] (4000) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY )
CREATE TABLE [dbo].[MoBanDuiYing] ( [Zhangtao] [nvarchar] (255) NULL , [Zhuti] [nvarchar] (255) NULL , [bid] [nvarchar] (255) NULL , [Bianhao] [nvarchar] (255) NULL ,
	[filename] [nvarchar] (255) NULL , [guizi] [nvarchar] (255) NULL , [filename2] [nvarchar] (255) NULL , [fileid] [nvarchar] (255) NULL ,
	[id] [bigint] IDENTITY (1, 1) NOT NULL PRIMARY KEY )
GO
-- 账套管理: account sets: edit rows of lei 帐套管理, id in Name (ZhangTaoLei)
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'账套管理', N'表名', N'edit'), (N'账套管理', N'where', N'lei=''帐套管理'''), (N'账套管理', N'Bid名称', N'Name'), (N'账套管理', N'名称列', N'zhi1'), (N'账套管理', N'名称列名称', N'账套名称'), (N'账套管理', N'本项目名称', N'账套管理'), (N'账套管理', N'不为空列名', N'Lei'), (N'账套管理', N'不为空列提示名', N'类别'), (N'账套管理', N'可以没有编号', N'1'), (N'账套管理', N'可为空列名', N'zhi4,zhi5,shijian'), (N'账套管理', N'ShowFrm数据列名称', N'zhi1,zhi5'), (N'账套管理', N'ShowFrm文本列名称', N'账套名称,单位名称'), (N'账套管理', N'ShowFrm筛选列', N'zhi1,zhi5'), (N'账套管理', N'ShowFrm窗口名称', N'账套选择')
-- 核算主体: accounting entities: ztedit rows of lei 核算主体 (as zhuTilei核算主体类)
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'核算主体', N'表名', N'ztedit'), (N'核算主体', N'where', N'lei=''核算主体'''), (N'核算主体', N'Bid名称', N'name'), (N'核算主体', N'编号列名', N'zhi8'), (N'核算主体', N'名称列', N'zhi1'), (N'核算主体', N'名称列名称', N'主体名称'), (N'核算主体', N'本项目名称', N'主体设置'), (N'核算主体', N'不为空列名', N'Zhi7,shijian,zhangtao,lei,zhi3'), (N'核算主体', N'不为空列提示名', N'主管人,启用日期,账套,核算主体标志lei列,类型'), (N'核算主体', N'可为空列名', N'Zhi2,zhujima,zhi4,zhi6'), (N'核算主体', N'数值名称', N'zhi5'), (N'核算主体', N'末级标志列名', N'zhi9'), (N'核算主体', N'非末级可改', N'1'), (N'核算主体', N'最后修改时间列名', N'kaishishijian'), (N'核算主体', N'ShowFrm数据列名称', N'Zhi8,Zhi1,Zhi3,Zhi4,zhi9'), (N'核算主体', N'ShowFrm文本列名称', N'编号,主体名称,主体类型,主体全称,末级标志'), (N'核算主体', N'ShowFrm筛选列', N'Zhi8,Zhi1,Zhi3,zhujima'), (N'核算主体', N'Text非焦点显示列', N'Zhi1'), (N'核算主体', N'Text焦点显示列', N'Zhi8'), (N'核算主体', N'ShowFrm窗口名称', N'主体选择'), (N'核算主体', N'特别数据列', N'zhangtao')
-- 部门设置: departments per entity (bumenlei)
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'部门设置', N'表名', N'ztdanwei'), (N'部门设置', N'Bid名称', N'bid'), (N'部门设置', N'编号列名', N'bh'), (N'部门设置', N'名称列', N'name'), (N'部门设置', N'名称列名称', N'部门名称'), (N'部门设置', N'本项目名称', N'部门设置'), (N'部门设置', N'不为空列名', N'Zhangtao,zhuti'), (N'部门设置', N'不为空列提示名', N'账套,核算主体'), (N'部门设置', N'可为空列名', N'fengcui,Beizhu,zhujima'), (N'部门设置', N'末级标志列名', N'moji'), (N'部门设置', N'非末级可改', N'1'), (N'部门设置', N'最后修改时间列名', N'shijian'), (N'部门设置', N'ShowFrm数据列名称', N'bh,name'), (N'部门设置', N'ShowFrm文本列名称', N'编号,部门名称'), (N'部门设置', N'ShowFrm筛选列', N'bh,name,zhujima'), (N'部门设置', N'Text非焦点显示列', N'name'), (N'部门设置', N'Text焦点显示列', N'bh'), (N'部门设置', N'ShowFrm窗口名称', N'部门选择'), (N'部门设置', N'特别数据列', N'Zhangtao,zhuti')
-- 系统用户管理: users (frm用户设置)
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'系统用户管理', N'表名', N'yonghu'), (N'系统用户管理', N'Bid名称', N'Bid'), (N'系统用户管理', N'编号列名', N'Nameid'), (N'系统用户管理', N'名称列', N'name'), (N'系统用户管理', N'名称列名称', N'用户名'), (N'系统用户管理', N'本项目名称', N'用户'), (N'系统用户管理', N'不为空列名', N'zhangtao'), (N'系统用户管理', N'不为空列提示名', N'账套'), (N'系统用户管理', N'可为空列名', N'zhuti,Danwei,Pass,Quanxian,beizhu,gonghao,zhiwu,FengCun,shifoucaozuo,zhujima'), (N'系统用户管理', N'ShowFrm数据列名称', N'Nameid,name'), (N'系统用户管理', N'ShowFrm文本列名称', N'用户ID,用户名'), (N'系统用户管理', N'ShowFrm筛选列', N'Nameid,name,zhujima'), (N'系统用户管理', N'Text非焦点显示列', N'name'), (N'系统用户管理', N'Text焦点显示列', N'Nameid'), (N'系统用户管理', N'ShowFrm窗口名称', N'用户选择'), (N'系统用户管理', N'特别数据列', N'zhangtao')
-- 公共标记设置: labelled item lists under a tag, biaojiname (frmGG, SelectGet)
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'公共标记设置', N'表名', N'JiBen_GG'), (N'公共标记设置', N'Bid名称', N'bid'), (N'公共标记设置', N'编号列名', N'bianhao'), (N'公共标记设置', N'名称列', N'name'), (N'公共标记设置', N'名称列名称', N'名称'), (N'公共标记设置', N'本项目名称', N'公共标记设置'), (N'公共标记设置', N'不为空列名', N'Zhangtao,biaojiname'), (N'公共标记设置', N'不为空列提示名', N'账套,标记名'), (N'公共标记设置', N'可以没有编号', N'1'), (N'公共标记设置', N'可为空列名', N'Zztid,shuoming,zhujima'), (N'公共标记设置', N'ShowFrm数据列名称', N'bianhao,name,shuoming'), (N'公共标记设置', N'ShowFrm文本列名称', N'编号,名称,说明'), (N'公共标记设置', N'ShowFrm筛选列', N'bianhao,name,zhujima'), (N'公共标记设置', N'Text非焦点显示列', N'name'), (N'公共标记设置', N'Text焦点显示列', N'bianhao'), (N'公共标记设置', N'特别数据列', N'Zhangtao,Zztid,biaojiname')
-- 资金计划设置: fund-plan items (Frm资金计划)
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'资金计划设置', N'表名', N'ZiJinJiHua'), (N'资金计划设置', N'Bid名称', N'bid'), (N'资金计划设置', N'编号列名', N'bianhao'), (N'资金计划设置', N'名称列', N'Name'), (N'资金计划设置', N'名称列名称', N'名称'), (N'资金计划设置', N'本项目名称', N'资金计划'), (N'资金计划设置', N'不为空列名', N'zhangtao,Zztid'), (N'资金计划设置', N'不为空列提示名', N'账套,核算主体'), (N'资金计划设置', N'可为空列名', N'xinghao,jiliang,Name2,Beizhu'), (N'资金计划设置', N'ShowFrm数据列名称', N'bianhao,Name,xinghao,jiliang'), (N'资金计划设置', N'ShowFrm文本列名称', N'编号,名称,型号,计量单位'), (N'资金计划设置', N'ShowFrm筛选列', N'bianhao,Name,Name2'), (N'资金计划设置', N'W文本_SetGrid', N'编号,名称,型号,计量单位,别名,备注'), (N'资金计划设置', N'S数据库_SetGrid', N'bianhao,Name,xinghao,jiliang,Name2,Beizhu'), (N'资金计划设置', N'特别数据列', N'zhangtao,Zztid')
-- 基本信息: project categories (XiangMu, XiangMuWeiHuLei)
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'基本信息', N'表名', N'XiangMuFenLei'), (N'基本信息', N'Bid名称', N'Bid'), (N'基本信息', N'名称列', N'XiangMuName'), (N'基本信息', N'名称列名称', N'项目类别名称'), (N'基本信息', N'本项目名称', N'项目分类设置'), (N'基本信息', N'不为空列名', N'zhangtao,Zztid'), (N'基本信息', N'不为空列提示名', N'账套,主体bid'), (N'基本信息', N'可以没有编号', N'1'), (N'基本信息', N'可为空列名', N'zhi1,Zhi2,beizhu'), (N'基本信息', N'最后修改时间列名', N'shijian'), (N'基本信息', N'ShowFrm数据列名称', N'XiangMuName,zhi1,beizhu'), (N'基本信息', N'ShowFrm文本列名称', N'项目名称,编码规则,说明'), (N'基本信息', N'ShowFrm筛选列', N'XiangMuName'), (N'基本信息', N'特别数据列', N'zhangtao,Zztid')
-- 项目明细维护: the items of one project category, XiangMuName = the category
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'项目明细维护', N'表名', N'XiangMuMingXi'), (N'项目明细维护', N'Bid名称', N'bid'), (N'项目明细维护', N'编号列名', N'bh'), (N'项目明细维护', N'名称列', N'name'), (N'项目明细维护', N'名称列名称', N'名称'), (N'项目明细维护', N'本项目名称', N'项目明细维护'), (N'项目明细维护', N'不为空列名', N'zhangtao,Zztid,XiangMuName'), (N'项目明细维护', N'不为空列提示名', N'账套,核算主体,项目'), (N'项目明细维护', N'可为空列名', N'zhi1,Zhi2,Zhi3,beizhu,zhujima'), (N'项目明细维护', N'末级标志列名', N'moji'), (N'项目明细维护', N'非末级可改', N'1'), (N'项目明细维护', N'最后修改时间列名', N'shijian'), (N'项目明细维护', N'ShowFrm数据列名称', N'bh,name,beizhu'), (N'项目明细维护', N'ShowFrm文本列名称', N'编号,名称,说明'), (N'项目明细维护', N'ShowFrm筛选列', N'bh,name,zhujima'), (N'项目明细维护', N'Text非焦点显示列', N'name'), (N'项目明细维护', N'Text焦点显示列', N'bh'), (N'项目明细维护', N'特别数据列', N'zhangtao,Zztid,XiangMuName')
-- 账套级项目维护: account-set level items, XiangMuName = the zhangtaoxiangmu bid
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'账套级项目维护', N'表名', N'XiangMuMingXi'), (N'账套级项目维护', N'Bid名称', N'bid'), (N'账套级项目维护', N'编号列名', N'bh'), (N'账套级项目维护', N'名称列', N'name'), (N'账套级项目维护', N'名称列名称', N'名称'), (N'账套级项目维护', N'本项目名称', N'账套级项目维护'), (N'账套级项目维护', N'不为空列名', N'zhangtao,XiangMuName'), (N'账套级项目维护', N'不为空列提示名', N'账套,项目'), (N'账套级项目维护', N'可为空列名', N'Zztid,zhi1,Zhi2,Zhi3,beizhu,zhujima'), (N'账套级项目维护', N'末级标志列名', N'moji'), (N'账套级项目维护', N'非末级可改', N'1'), (N'账套级项目维护', N'最后修改时间列名', N'shijian'), (N'账套级项目维护', N'ShowFrm数据列名称', N'bh,name,beizhu'), (N'账套级项目维护', N'ShowFrm文本列名称', N'编号,名称,说明'), (N'账套级项目维护', N'ShowFrm筛选列', N'bh,name,zhujima'), (N'账套级项目维护', N'Text非焦点显示列', N'name'), (N'账套级项目维护', N'Text焦点显示列', N'bh'), (N'账套级项目维护', N'特别数据列', N'zhangtao,XiangMuName')
-- 固定资产_分类: fixed-asset classes (011), items of XiangMuName 固定资产分类
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'固定资产_分类', N'表名', N'XiangMuMingXi'), (N'固定资产_分类', N'Bid名称', N'bid'), (N'固定资产_分类', N'编号列名', N'bh'), (N'固定资产_分类', N'编号规则', N'2,2,2,2'), (N'固定资产_分类', N'名称列', N'name'), (N'固定资产_分类', N'名称列名称', N'分类名称'), (N'固定资产_分类', N'本项目名称', N'固定资产分类'), (N'固定资产_分类', N'不为空列名', N'zhangtao,Zztid,XiangMuName'), (N'固定资产_分类', N'不为空列提示名', N'账套,核算主体,项目'), (N'固定资产_分类', N'可为空列名', N'zhi1,Zhi2,Zhi3,beizhu'), (N'固定资产_分类', N'末级标志列名', N'moji'), (N'固定资产_分类', N'非末级可改', N'1'), (N'固定资产_分类', N'ShowFrm数据列名称', N'bh,name'), (N'固定资产_分类', N'ShowFrm文本列名称', N'编号,分类名称'), (N'固定资产_分类', N'ShowFrm筛选列', N'bh,name,zhi1'), (N'固定资产_分类', N'特别数据列', N'zhangtao,Zztid,XiangMuName')
-- 固定资产卡片字段设置: fields of the fixed-asset card (011), items of XiangMuName 固定资产卡片字段设置
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'固定资产卡片字段设置', N'表名', N'XiangMuMingXi'), (N'固定资产卡片字段设置', N'Bid名称', N'bid'), (N'固定资产卡片字段设置', N'编号列名', N'bh'), (N'固定资产卡片字段设置', N'名称列', N'name'), (N'固定资产卡片字段设置', N'名称列名称', N'字段名称'), (N'固定资产卡片字段设置', N'本项目名称', N'固定资产卡片字段设置'), (N'固定资产卡片字段设置', N'不为空列名', N'zhangtao,Zztid,XiangMuName'), (N'固定资产卡片字段设置', N'不为空列提示名', N'账套,核算主体,项目'), (N'固定资产卡片字段设置', N'可以没有编号', N'1'), (N'固定资产卡片字段设置', N'可为空列名', N'zhi1,Zhi2,Zhi3,beizhu'), (N'固定资产卡片字段设置', N'ShowFrm数据列名称', N'bh,name,Zhi1'), (N'固定资产卡片字段设置', N'ShowFrm文本列名称', N'编号,字段名称,类型'), (N'固定资产卡片字段设置', N'W文本_SetGrid', N'编号,字段名称,类型,说明'), (N'固定资产卡片字段设置', N'S数据库_SetGrid', N'bh,name,Zhi1,beizhu')
-- 报表系统表名设置: reports of a report system, xitong (TabSet, Form1, ShowTab)
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'报表系统表名设置', N'表名', N'BaoBiaoName'), (N'报表系统表名设置', N'Bid名称', N'bid'), (N'报表系统表名设置', N'编号列名', N'bianhao'), (N'报表系统表名设置', N'名称列', N'name'), (N'报表系统表名设置', N'名称列名称', N'报表名称'), (N'报表系统表名设置', N'本项目名称', N'报表'), (N'报表系统表名设置', N'不为空列名', N'Zhangtao,xitong'), (N'报表系统表名设置', N'不为空列提示名', N'账套,报表体系'), (N'报表系统表名设置', N'可以没有编号', N'1'), (N'报表系统表名设置', N'可为空列名', N'mobanname,Shuoming,tingyong,savefanwei,tiaoJianxiangmu,Chuangjianren,chuangjianshijian,quanxian,filebid,filebanben'), (N'报表系统表名设置', N'最后修改时间列名', N'editdate'), (N'报表系统表名设置', N'ShowFrm数据列名称', N'bianhao,name'), (N'报表系统表名设置', N'ShowFrm文本列名称', N'编号,报表名称'), (N'报表系统表名设置', N'ShowFrm筛选列', N'bianhao,name'), (N'报表系统表名设置', N'特别数据列', N'Zhangtao,xitong')
-- 报表系统子数据表: sub-tables of a report template, mobanbid (MoBanAndZiBiao)
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'报表系统子数据表', N'表名', N'BaoBiaoZiBiao'), (N'报表系统子数据表', N'Bid名称', N'bid'), (N'报表系统子数据表', N'名称列', N'name'), (N'报表系统子数据表', N'名称列名称', N'子表名称'), (N'报表系统子数据表', N'本项目名称', N'报表子表'), (N'报表系统子数据表', N'不为空列名', N'zhangtao,mobanbid'), (N'报表系统子数据表', N'不为空列提示名', N'账套,模板'), (N'报表系统子数据表', N'可以没有编号', N'1'), (N'报表系统子数据表', N'可为空列名', N'savewhere,xitong,ZhuangTai,XiuGaiRenBid,XiuGairenName,endEditTime,ChuanJianTime,filebanben'), (N'报表系统子数据表', N'ShowFrm数据列名称', N'name'), (N'报表系统子数据表', N'ShowFrm文本列名称', N'子表名称')
-- 报表查询: saved queries of a template (ChaXun)
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'报表查询', N'表名', N'BaoBiaoChaXun'), (N'报表查询', N'Bid名称', N'bid'), (N'报表查询', N'名称列', N'name'), (N'报表查询', N'名称列名称', N'查询名称'), (N'报表查询', N'本项目名称', N'报表查询'), (N'报表查询', N'不为空列名', N'zhangtao,mobanbid'), (N'报表查询', N'不为空列提示名', N'账套,模板'), (N'报表查询', N'可以没有编号', N'1'), (N'报表查询', N'可为空列名', N'lei,shuoming,fanwei,gudingrow,xiaojifanwei,Xiaoji,HeTonglei,KongHangFanWei,morenxuanxiang'), (N'报表查询', N'ShowFrm数据列名称', N'name,lei,shuoming'), (N'报表查询', N'ShowFrm文本列名称', N'查询名称,分类,说明'), (N'报表查询', N'W文本_SetGrid', N'查询名称,分类,说明'), (N'报表查询', N'S数据库_SetGrid', N'name,lei,shuoming')
-- 存储规则关键字表: keywords of a storage rule, guizename (Frmgj关键字定义, clas属性读写)
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'存储规则关键字表', N'表名', N'Guize_Key'), (N'存储规则关键字表', N'Bid名称', N'Bid'), (N'存储规则关键字表', N'编号列名', N'Bianhao'), (N'存储规则关键字表', N'名称列', N'name'), (N'存储规则关键字表', N'名称列名称', N'关键字'), (N'存储规则关键字表', N'本项目名称', N'关键字定义'), (N'存储规则关键字表', N'不为空列名', N'guizename'), (N'存储规则关键字表', N'不为空列提示名', N'规则名称'), (N'存储规则关键字表', N'可以没有编号', N'1'), (N'存储规则关键字表', N'可为空列名', N'name2,shuxing,texing'), (N'存储规则关键字表', N'W文本_SetGrid', N'关键字,别名,类型'), (N'存储规则关键字表', N'S数据库_SetGrid', N'name,name2,texing')
-- 保存模板对应关系表: templates and their storage rule, guizi, and style file (frm对应表, Cla模板规则设定)
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'保存模板对应关系表', N'表名', N'MoBanDuiYing'), (N'保存模板对应关系表', N'Bid名称', N'bid'), (N'保存模板对应关系表', N'编号列名', N'Bianhao'), (N'保存模板对应关系表', N'名称列', N'filename'), (N'保存模板对应关系表', N'名称列名称', N'模板名称'), (N'保存模板对应关系表', N'本项目名称', N'模板'), (N'保存模板对应关系表', N'不为空列名', N'guizi'), (N'保存模板对应关系表', N'不为空列提示名', N'存储规则'), (N'保存模板对应关系表', N'可为空列名', N'Zhangtao,Zhuti,filename2,fileid'), (N'保存模板对应关系表', N'ShowFrm数据列名称', N'Bianhao,filename,guizi'), (N'保存模板对应关系表', N'ShowFrm文本列名称', N'编号,模板名称,存储规则'), (N'保存模板对应关系表', N'ShowFrm筛选列', N'Bianhao,filename')
GO
-- section: 004/011
-- 004 FeiYongKongZhi.Form1 loads the budget rows with the unit's code and name (dwbh, dwname) from
-- this view: FeiYongKongzhi_JiHuaAndShiyong.danwei holds the department's bid (ztdanwei, 部门设置).
CREATE VIEW JiHuaAndShiyong_DanWei AS
SELECT f.*, d.bh AS dwbh, d.name AS dwname FROM FeiYongKongzhi_JiHuaAndShiyong f LEFT JOIN ztdanwei d ON d.bid = f.danwei
GO

-- section: 009
-- The start date of the seed account set: ZhangTaoLei.RiQi reads shijian, dengLu refuses a login
-- date before it.
UPDATE edit SET shijian = '2024-01-01' WHERE Lei = '帐套管理' AND Name = '001'
GO
-- 客商设置: customers and suppliers of an account set (Frm客商, command 0205)
INSERT INTO datatab (tabName, shuxing, zhi) VALUES (N'客商设置', N'表名', N'keshang'), (N'客商设置', N'Bid名称', N'bid'), (N'客商设置', N'编号列名', N'bianhao'), (N'客商设置', N'编号规则', N'2,2,2'), (N'客商设置', N'名称列', N'name'), (N'客商设置', N'名称列名称', N'客商名称'), (N'客商设置', N'本项目名称', N'客商设置'), (N'客商设置', N'不为空列名', N'zhangtao'), (N'客商设置', N'不为空列提示名', N'账套'), (N'客商设置', N'可为空列名', N'leixing,lianxiren,dianhua,dizhi,beizhu,zhujima'), (N'客商设置', N'末级标志列名', N'moji'), (N'客商设置', N'非末级可改', N'1'), (N'客商设置', N'最后修改时间列名', N'shijian'), (N'客商设置', N'ShowFrm数据列名称', N'bianhao,name,leixing'), (N'客商设置', N'ShowFrm文本列名称', N'编号,客商名称,类别'), (N'客商设置', N'ShowFrm筛选列', N'bianhao,name,zhujima'), (N'客商设置', N'Text非焦点显示列', N'name'), (N'客商设置', N'Text焦点显示列', N'bianhao'), (N'客商设置', N'ShowFrm窗口名称', N'客商选择'), (N'客商设置', N'特别数据列', N'zhangtao')
GO

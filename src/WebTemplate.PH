<html>
<head>
<title>图片缩略 第<!-- 当前页数 -->页</title>
</head>
<body>
<table border="0" cellspacing="8">
<!-- 图片循环 图片数量=4 循环数量=3 -->
<tr>
<td align="center"><a href="<!-- 图片路径01 -->"><img src="<!-- 图片路径01 -->" width="160" border="0"></a><br><!-- 图片文件名01 --> <!-- 图片宽度01 -->x<!-- 图片高度01 --></td>
<td align="center"><a href="<!-- 图片路径02 -->"><img src="<!-- 图片路径02 -->" width="160" border="0"></a><br><!-- 图片文件名02 --> <!-- 图片宽度02 -->x<!-- 图片高度02 --></td>
<td align="center"><a href="<!-- 图片路径03 -->"><img src="<!-- 图片路径03 -->" width="160" border="0"></a><br><!-- 图片文件名03 --> <!-- 图片宽度03 -->x<!-- 图片高度03 --></td>
<td align="center"><a href="<!-- 图片路径04 -->"><img src="<!-- 图片路径04 -->" width="160" border="0"></a><br><!-- 图片文件名04 --> <!-- 图片宽度04 -->x<!-- 图片高度04 --></td>
</tr>
<!-- /图片循环 -->
</table>
<p><a href="<!-- 上一页 -->">上一页</a> 第<!-- 当前页数 -->页/共<!-- 总页数 -->页 <a href="<!-- 下一页 -->">下一页</a></p>
</body>
</html>

<%@ WebHandler Language="VB" Class="NORNERIO.MultiBaseCS.BaseClasses.clsMapService" %>

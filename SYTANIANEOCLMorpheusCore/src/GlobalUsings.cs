global using AutoMapper;
global using SYTANIA.NEO.CL.Morpheus.Core.Services;

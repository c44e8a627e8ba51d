Marker of the precompiled page: the page is the class ASP.laundry_deptoutletmapping_aspx in bin/App.dll.

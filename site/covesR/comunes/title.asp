<title>.:Control Volumetrico:.</title>
